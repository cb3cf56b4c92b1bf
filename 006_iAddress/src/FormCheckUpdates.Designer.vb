<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCheckUpdates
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
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdUpdate = New System.Windows.Forms.Button()
		Me.webInformation = New System.Windows.Forms.WebBrowser()
		Me.WebBrowserHeader = New System.Windows.Forms.WebBrowser()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(518, 356)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(95, 31)
		Me.cmdCancel.TabIndex = 0
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdUpdate
		'
		Me.cmdUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUpdate.ForeColor = System.Drawing.Color.White
		Me.cmdUpdate.Location = New System.Drawing.Point(414, 356)
		Me.cmdUpdate.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdUpdate.Name = "cmdUpdate"
		Me.cmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUpdate.Size = New System.Drawing.Size(95, 31)
		Me.cmdUpdate.TabIndex = 2
		Me.cmdUpdate.Text = "Run Updates"
		Me.cmdUpdate.UseVisualStyleBackColor = False
		'
		'webInformation
		'
		Me.webInformation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.webInformation.Location = New System.Drawing.Point(0, 145)
		Me.webInformation.MinimumSize = New System.Drawing.Size(20, 20)
		Me.webInformation.Name = "webInformation"
		Me.webInformation.Size = New System.Drawing.Size(617, 204)
		Me.webInformation.TabIndex = 3
		'
		'WebBrowserHeader
		'
		Me.WebBrowserHeader.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WebBrowserHeader.Location = New System.Drawing.Point(0, 3)
		Me.WebBrowserHeader.MinimumSize = New System.Drawing.Size(20, 20)
		Me.WebBrowserHeader.Name = "WebBrowserHeader"
		Me.WebBrowserHeader.ScriptErrorsSuppressed = True
		Me.WebBrowserHeader.ScrollBarsEnabled = False
		Me.WebBrowserHeader.Size = New System.Drawing.Size(617, 136)
		Me.WebBrowserHeader.TabIndex = 4
		Me.WebBrowserHeader.TabStop = False
		'
		'FormCheckUpdates
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(619, 394)
		Me.Controls.Add(Me.WebBrowserHeader)
		Me.Controls.Add(Me.webInformation)
		Me.Controls.Add(Me.cmdUpdate)
		Me.Controls.Add(Me.cmdCancel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormCheckUpdates"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Checking for Updates"
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents cmdUpdate As System.Windows.Forms.Button
	Friend WithEvents webInformation As System.Windows.Forms.WebBrowser
	Friend WithEvents WebBrowserHeader As System.Windows.Forms.WebBrowser
#End Region 
End Class
