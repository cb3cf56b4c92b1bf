<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDropPoints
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
	Public WithEvents cmdReports As System.Windows.Forms.Button
	Public WithEvents cmdRemove As System.Windows.Forms.Button
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lstDropPoints As System.Windows.Forms.ListBox
	Public WithEvents grdDropPoints As System.Windows.Forms.DataGridView
	Public WithEvents lblInfo As System.Windows.Forms.Label
	Public WithEvents lblSelected As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdReports = New System.Windows.Forms.Button
		Me.cmdRemove = New System.Windows.Forms.Button
		Me.cmdAdd = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.lstDropPoints = New System.Windows.Forms.ListBox
		Me.grdDropPoints = New System.Windows.Forms.DataGridView
		Me.clmEntry = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.clmFacility = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.clmZipArea = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.clmPotentialPieces = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.lblInfo = New System.Windows.Forms.Label
		Me.lblSelected = New System.Windows.Forms.Label
		CType(Me.grdDropPoints, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.cmdReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReports.ForeColor = System.Drawing.Color.White
		Me.cmdReports.Location = New System.Drawing.Point(476, 423)
		Me.cmdReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdReports.Name = "cmdReports"
		Me.cmdReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReports.Size = New System.Drawing.Size(132, 31)
		Me.cmdReports.TabIndex = 8
		Me.cmdReports.Text = "View Report"
		Me.cmdReports.UseVisualStyleBackColor = False
		Me.cmdRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdRemove.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRemove.ForeColor = System.Drawing.Color.White
		Me.cmdRemove.Location = New System.Drawing.Point(364, 532)
		Me.cmdRemove.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdRemove.Name = "cmdRemove"
		Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRemove.Size = New System.Drawing.Size(94, 31)
		Me.cmdRemove.TabIndex = 6
		Me.cmdRemove.Text = "Remove"
		Me.cmdRemove.UseVisualStyleBackColor = False
		Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd.ForeColor = System.Drawing.Color.White
		Me.cmdAdd.Location = New System.Drawing.Point(364, 443)
		Me.cmdAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd.Size = New System.Drawing.Size(94, 31)
		Me.cmdAdd.TabIndex = 5
		Me.cmdAdd.Text = "Add"
		Me.cmdAdd.UseVisualStyleBackColor = False
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(476, 532)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(132, 31)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.Color.White
		Me.cmdOK.Location = New System.Drawing.Point(476, 482)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(132, 31)
		Me.cmdOK.TabIndex = 3
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		Me.lstDropPoints.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lstDropPoints.BackColor = System.Drawing.SystemColors.Window
		Me.lstDropPoints.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstDropPoints.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstDropPoints.ItemHeight = 16
		Me.lstDropPoints.Location = New System.Drawing.Point(0, 433)
		Me.lstDropPoints.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.lstDropPoints.Name = "lstDropPoints"
		Me.lstDropPoints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstDropPoints.Size = New System.Drawing.Size(355, 132)
		Me.lstDropPoints.TabIndex = 1
		Me.grdDropPoints.AllowUserToAddRows = False
		Me.grdDropPoints.AllowUserToDeleteRows = False
		Me.grdDropPoints.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.grdDropPoints.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		Me.grdDropPoints.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmEntry, Me.clmFacility, Me.clmZipArea, Me.clmPotentialPieces})
		Me.grdDropPoints.Location = New System.Drawing.Point(0, 0)
		Me.grdDropPoints.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.grdDropPoints.Name = "grdDropPoints"
		Me.grdDropPoints.RowHeadersVisible = False
		Me.grdDropPoints.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.grdDropPoints.Size = New System.Drawing.Size(617, 336)
		Me.grdDropPoints.TabIndex = 0
		Me.clmEntry.HeaderText = "Entry"
		Me.clmEntry.Name = "clmEntry"
		Me.clmEntry.ReadOnly = True
		Me.clmEntry.Width = 61
		Me.clmFacility.HeaderText = "Facility"
		Me.clmFacility.Name = "clmFacility"
		Me.clmFacility.ReadOnly = True
		Me.clmFacility.Width = 71
		Me.clmZipArea.HeaderText = "ZIP Area"
		Me.clmZipArea.Name = "clmZipArea"
		Me.clmZipArea.ReadOnly = True
		Me.clmZipArea.Width = 81
		Me.clmPotentialPieces.HeaderText = "Potential Drop Ship Pieces"
		Me.clmPotentialPieces.Name = "clmPotentialPieces"
		Me.clmPotentialPieces.ReadOnly = True
		Me.clmPotentialPieces.Width = 181
		Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInfo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInfo.Location = New System.Drawing.Point(9, 345)
		Me.lblInfo.Name = "lblInfo"
		Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInfo.Size = New System.Drawing.Size(598, 60)
		Me.lblInfo.TabIndex = 7
		Me.lblSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblSelected.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblSelected.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSelected.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSelected.Location = New System.Drawing.Point(0, 414)
		Me.lblSelected.Name = "lblSelected"
		Me.lblSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSelected.Size = New System.Drawing.Size(234, 21)
		Me.lblSelected.TabIndex = 2
		Me.lblSelected.Text = "Selected Drop Points"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(615, 570)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmdReports)
		Me.Controls.Add(Me.cmdRemove)
		Me.Controls.Add(Me.cmdAdd)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lstDropPoints)
		Me.Controls.Add(Me.grdDropPoints)
		Me.Controls.Add(Me.lblInfo)
		Me.Controls.Add(Me.lblSelected)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = Global.jobWizUS.My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(8, 30)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormDropPoints"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Plant Verified Drop Shipping Locations"
		CType(Me.grdDropPoints, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
	Friend WithEvents clmEntry As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmFacility As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmZipArea As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents clmPotentialPieces As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class
