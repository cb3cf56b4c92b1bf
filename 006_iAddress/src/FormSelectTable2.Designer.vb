<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectTable2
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
	Public WithEvents cmdcancel As System.Windows.Forms.Button
  Public WithEvents cmddone As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmdcancel = New System.Windows.Forms.Button()
    Me.cmddone = New System.Windows.Forms.Button()
    Me.lstTables = New System.Windows.Forms.ListView()
    Me.clmTablename = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.clmRecordCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.SuspendLayout()
    '
    'cmdcancel
    '
    Me.cmdcancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
    Me.cmdcancel.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdcancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdcancel.ForeColor = System.Drawing.Color.White
    Me.cmdcancel.Location = New System.Drawing.Point(282, 247)
    Me.cmdcancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.cmdcancel.Name = "cmdcancel"
    Me.cmdcancel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdcancel.Size = New System.Drawing.Size(113, 31)
    Me.cmdcancel.TabIndex = 2
    Me.cmdcancel.Text = "&Cancel"
    Me.cmdcancel.UseVisualStyleBackColor = False
    '
    'cmddone
    '
    Me.cmddone.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
    Me.cmddone.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmddone.ForeColor = System.Drawing.Color.White
    Me.cmddone.Location = New System.Drawing.Point(8, 247)
    Me.cmddone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.cmddone.Name = "cmddone"
    Me.cmddone.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmddone.Size = New System.Drawing.Size(113, 31)
    Me.cmddone.TabIndex = 1
    Me.cmddone.Text = "&Done"
    Me.cmddone.UseVisualStyleBackColor = False
    '
    'lstTables
    '
    Me.lstTables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmTablename, Me.clmRecordCount})
    Me.lstTables.FullRowSelect = True
    Me.lstTables.HideSelection = False
    Me.lstTables.Location = New System.Drawing.Point(8, 3)
    Me.lstTables.MultiSelect = False
    Me.lstTables.Name = "lstTables"
    Me.lstTables.ShowGroups = False
    Me.lstTables.Size = New System.Drawing.Size(387, 237)
    Me.lstTables.TabIndex = 5
    Me.lstTables.UseCompatibleStateImageBehavior = False
    Me.lstTables.View = System.Windows.Forms.View.Details
    '
    'clmTablename
    '
    Me.clmTablename.Text = "Tablename"
    Me.clmTablename.Width = 265
    '
    'clmRecordCount
    '
    Me.clmRecordCount.Text = "Record Count"
    Me.clmRecordCount.Width = 100
    '
    'FormSelectTable2
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.CancelButton = Me.cmdcancel
    Me.ClientSize = New System.Drawing.Size(401, 282)
    Me.ControlBox = False
    Me.Controls.Add(Me.lstTables)
    Me.Controls.Add(Me.cmdcancel)
    Me.Controls.Add(Me.cmddone)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FormSelectTable2"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Select Appropriate Table"
    Me.ResumeLayout(False)

	End Sub
	Friend WithEvents lstTables As System.Windows.Forms.ListView
	Friend WithEvents clmTablename As System.Windows.Forms.ColumnHeader
	Friend WithEvents clmRecordCount As System.Windows.Forms.ColumnHeader
#End Region 
End Class
