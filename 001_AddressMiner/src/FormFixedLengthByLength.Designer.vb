<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFixedLengthByLength
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents grdInfo As System.Windows.Forms.DataGridView
	Public WithEvents lblTotalRecordSizeValue As System.Windows.Forms.Label
	Public WithEvents lblTotalRecordSize As System.Windows.Forms.Label
	Public WithEvents lblMaxRecordSizeVal As System.Windows.Forms.Label
	Public WithEvents lblMaxRecordSize As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.grdInfo = New System.Windows.Forms.DataGridView()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTotalRecordSizeValue = New System.Windows.Forms.Label()
        Me.lblTotalRecordSize = New System.Windows.Forms.Label()
        Me.lblMaxRecordSizeVal = New System.Windows.Forms.Label()
        Me.lblMaxRecordSize = New System.Windows.Forms.Label()
        Me.pnlBackground = New System.Windows.Forms.Panel()
        CType(Me.grdInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cmdCancel.Location = New System.Drawing.Point(337, 465)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(76, 33)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(254, 465)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(76, 33)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'grdInfo
        '
        Me.grdInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdInfo.ColumnHeadersHeight = 25
        Me.grdInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column3})
        Me.grdInfo.Location = New System.Drawing.Point(0, 24)
        Me.grdInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.grdInfo.MultiSelect = False
        Me.grdInfo.Name = "grdInfo"
        Me.grdInfo.RowHeadersWidth = 100
        Me.grdInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdInfo.Size = New System.Drawing.Size(418, 409)
        Me.grdInfo.TabIndex = 0
        '
        'Column3
        '
        Me.Column3.HeaderText = "Length"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lblTotalRecordSizeValue
        '
        Me.lblTotalRecordSizeValue.BackColor = System.Drawing.Color.White
        Me.lblTotalRecordSizeValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalRecordSizeValue.ForeColor = System.Drawing.Color.Black
        Me.lblTotalRecordSizeValue.Location = New System.Drawing.Point(204, 442)
        Me.lblTotalRecordSizeValue.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTotalRecordSizeValue.Name = "lblTotalRecordSizeValue"
        Me.lblTotalRecordSizeValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalRecordSizeValue.Size = New System.Drawing.Size(29, 22)
        Me.lblTotalRecordSizeValue.TabIndex = 6
        '
        'lblTotalRecordSize
        '
        Me.lblTotalRecordSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalRecordSize.BackColor = System.Drawing.Color.White
        Me.lblTotalRecordSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalRecordSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalRecordSize.Location = New System.Drawing.Point(4, 442)
        Me.lblTotalRecordSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTotalRecordSize.Name = "lblTotalRecordSize"
        Me.lblTotalRecordSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalRecordSize.Size = New System.Drawing.Size(122, 22)
        Me.lblTotalRecordSize.TabIndex = 5
        Me.lblTotalRecordSize.Text = "Total Record Size:"
        '
        'lblMaxRecordSizeVal
        '
        Me.lblMaxRecordSizeVal.BackColor = System.Drawing.Color.White
        Me.lblMaxRecordSizeVal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRecordSizeVal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRecordSizeVal.Location = New System.Drawing.Point(204, 476)
        Me.lblMaxRecordSizeVal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMaxRecordSizeVal.Name = "lblMaxRecordSizeVal"
        Me.lblMaxRecordSizeVal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRecordSizeVal.Size = New System.Drawing.Size(29, 22)
        Me.lblMaxRecordSizeVal.TabIndex = 4
        '
        'lblMaxRecordSize
        '
        Me.lblMaxRecordSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMaxRecordSize.BackColor = System.Drawing.Color.White
        Me.lblMaxRecordSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRecordSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRecordSize.Location = New System.Drawing.Point(4, 476)
        Me.lblMaxRecordSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMaxRecordSize.Name = "lblMaxRecordSize"
        Me.lblMaxRecordSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRecordSize.Size = New System.Drawing.Size(188, 22)
        Me.lblMaxRecordSize.TabIndex = 3
        Me.lblMaxRecordSize.Text = "Maximum Record Size:"
        '
        'pnlBackground
        '
        Me.pnlBackground.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBackground.Controls.Add(Me.cmdCancel)
        Me.pnlBackground.Controls.Add(Me.cmdOk)
        Me.pnlBackground.Controls.Add(Me.grdInfo)
        Me.pnlBackground.Controls.Add(Me.lblTotalRecordSizeValue)
        Me.pnlBackground.Controls.Add(Me.lblTotalRecordSize)
        Me.pnlBackground.Controls.Add(Me.lblMaxRecordSizeVal)
        Me.pnlBackground.Controls.Add(Me.lblMaxRecordSize)
        Me.pnlBackground.Location = New System.Drawing.Point(0, 0)
        Me.pnlBackground.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBackground.Name = "pnlBackground"
        Me.pnlBackground.Size = New System.Drawing.Size(419, 516)
        Me.pnlBackground.TabIndex = 7
        '
        'FormFixedLengthByLength
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(419, 516)
        Me.Controls.Add(Me.pnlBackground)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 21)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFixedLengthByLength"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure Fixed Length Fields by Length"
        CType(Me.grdInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBackground As System.Windows.Forms.Panel
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class
