<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormQRSearch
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
	Public WithEvents cmdSearch As System.Windows.Forms.Button
	Public WithEvents txtUserDefinedID As System.Windows.Forms.TextBox
	Public WithEvents lblSearchByUserID As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdSearch = New System.Windows.Forms.Button
		Me.txtUserDefinedID = New System.Windows.Forms.TextBox
		Me.lblSearchByUserID = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.cmdSearch.BackColor = System.Drawing.Color.FromArgb(CType(28, Byte), CType(104, Byte), CType(159, Byte))
		Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSearch.ForeColor = System.Drawing.Color.White
		Me.cmdSearch.Location = New System.Drawing.Point(233, 49)
		Me.cmdSearch.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdSearch.Name = "cmdSearch"
		Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSearch.Size = New System.Drawing.Size(132, 30)
		Me.cmdSearch.TabIndex = 2
		Me.cmdSearch.Text = "Search"
		Me.cmdSearch.UseVisualStyleBackColor = False
		Me.txtUserDefinedID.AcceptsReturn = True
		Me.txtUserDefinedID.BackColor = System.Drawing.SystemColors.Window
		Me.txtUserDefinedID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtUserDefinedID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtUserDefinedID.Location = New System.Drawing.Point(0, 20)
		Me.txtUserDefinedID.Margin = New System.Windows.Forms.Padding(4)
		Me.txtUserDefinedID.MaxLength = 0
		Me.txtUserDefinedID.Name = "txtUserDefinedID"
		Me.txtUserDefinedID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtUserDefinedID.Size = New System.Drawing.Size(364, 23)
		Me.txtUserDefinedID.TabIndex = 1
		Me.lblSearchByUserID.BackColor = System.Drawing.Color.White
		Me.lblSearchByUserID.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSearchByUserID.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSearchByUserID.Location = New System.Drawing.Point(0, 0)
		Me.lblSearchByUserID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblSearchByUserID.Name = "lblSearchByUserID"
		Me.lblSearchByUserID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSearchByUserID.Size = New System.Drawing.Size(244, 21)
		Me.lblSearchByUserID.TabIndex = 0
		Me.lblSearchByUserID.Text = "Search by User Defined ID"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(371, 79)
		Me.Controls.Add(Me.cmdSearch)
		Me.Controls.Add(Me.txtUserDefinedID)
		Me.Controls.Add(Me.lblSearchByUserID)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 25)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormQRSearch"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "ID Search"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
