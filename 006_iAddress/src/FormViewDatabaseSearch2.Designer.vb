<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormViewDatabaseSearch2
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
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdSearch As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormViewDatabaseSearch2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdClose = New System.Windows.Forms.Button
		Me.cmdSearch = New System.Windows.Forms.Button
		Me.Label4 = New System.Windows.Forms.Label
		Me.pnlSearchExpression = New System.Windows.Forms.Panel
		Me.lstOperator = New System.Windows.Forms.ComboBox
		Me.txtValue = New System.Windows.Forms.TextBox
		Me.lstFields = New System.Windows.Forms.ComboBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.pnlSearchExpression.SuspendLayout()
		Me.SuspendLayout()
		Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose.ForeColor = System.Drawing.Color.White
		Me.cmdClose.Location = New System.Drawing.Point(12, 137)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(113, 25)
		Me.cmdClose.TabIndex = 4
		Me.cmdClose.Text = "Close"
		Me.cmdClose.UseVisualStyleBackColor = False
		Me.cmdSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSearch.ForeColor = System.Drawing.Color.White
		Me.cmdSearch.Location = New System.Drawing.Point(392, 137)
		Me.cmdSearch.Name = "cmdSearch"
		Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSearch.Size = New System.Drawing.Size(113, 25)
		Me.cmdSearch.TabIndex = 3
		Me.cmdSearch.Text = "Find"
		Me.cmdSearch.UseVisualStyleBackColor = False
		Me.Label4.BackColor = System.Drawing.Color.White
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(16, 9)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(144, 26)
		Me.Label4.TabIndex = 8
		Me.Label4.Text = "Search"
		Me.pnlSearchExpression.BackColor = System.Drawing.Color.White
		Me.pnlSearchExpression.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pnlSearchExpression.Controls.Add(Me.lstOperator)
		Me.pnlSearchExpression.Controls.Add(Me.txtValue)
		Me.pnlSearchExpression.Controls.Add(Me.lstFields)
		Me.pnlSearchExpression.Controls.Add(Me.Label3)
		Me.pnlSearchExpression.Controls.Add(Me.Label2)
		Me.pnlSearchExpression.Controls.Add(Me.Label1)
		Me.pnlSearchExpression.Location = New System.Drawing.Point(12, 38)
		Me.pnlSearchExpression.Name = "pnlSearchExpression"
		Me.pnlSearchExpression.Size = New System.Drawing.Size(493, 93)
		Me.pnlSearchExpression.TabIndex = 13
		Me.lstOperator.BackColor = System.Drawing.SystemColors.Window
		Me.lstOperator.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstOperator.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstOperator.Location = New System.Drawing.Point(185, 40)
		Me.lstOperator.Name = "lstOperator"
		Me.lstOperator.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstOperator.Size = New System.Drawing.Size(89, 21)
		Me.lstOperator.TabIndex = 9
		Me.txtValue.AcceptsReturn = True
		Me.txtValue.BackColor = System.Drawing.SystemColors.Window
		Me.txtValue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtValue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtValue.Location = New System.Drawing.Point(297, 40)
		Me.txtValue.MaxLength = 0
		Me.txtValue.Name = "txtValue"
		Me.txtValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtValue.Size = New System.Drawing.Size(185, 20)
		Me.txtValue.TabIndex = 10
		Me.lstFields.BackColor = System.Drawing.SystemColors.Window
		Me.lstFields.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstFields.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstFields.Location = New System.Drawing.Point(9, 40)
		Me.lstFields.Name = "lstFields"
		Me.lstFields.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstFields.Size = New System.Drawing.Size(161, 21)
		Me.lstFields.TabIndex = 8
		Me.Label3.BackColor = System.Drawing.Color.White
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(297, 24)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(89, 17)
		Me.Label3.TabIndex = 13
		Me.Label3.Text = "Value"
		Me.Label2.BackColor = System.Drawing.Color.White
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(185, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(81, 17)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "Operator"
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(9, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(97, 17)
		Me.Label1.TabIndex = 11
		Me.Label1.Text = "Field"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(517, 169)
		Me.Controls.Add(Me.pnlSearchExpression)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.cmdSearch)
		Me.Controls.Add(Me.Label4)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormViewDatabaseSearch2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Database View - Search"
		Me.pnlSearchExpression.ResumeLayout(False)
		Me.pnlSearchExpression.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents pnlSearchExpression As System.Windows.Forms.Panel
	Public WithEvents lstOperator As System.Windows.Forms.ComboBox
	Public WithEvents txtValue As System.Windows.Forms.TextBox
	Public WithEvents lstFields As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
#End Region 
End Class
