<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmConvertLabel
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
	Public WithEvents cmdRun As System.Windows.Forms.Button
	Public WithEvents _optLabelFormat_2 As System.Windows.Forms.RadioButton
	Public WithEvents udFixedLine As System.Windows.Forms.Label
	Public WithEvents txtFixedLine As System.Windows.Forms.TextBox
	Public WithEvents _optLabelFormat_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optLabelFormat_0 As System.Windows.Forms.RadioButton
	Public WithEvents lblFixedLine As System.Windows.Forms.Label
	Public WithEvents fraLabelFormat As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmConvertLabel))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdRun = New System.Windows.Forms.Button
		Me.fraLabelFormat = New System.Windows.Forms.GroupBox
		Me._optLabelFormat_2 = New System.Windows.Forms.RadioButton
		Me.udFixedLine = New System.Windows.Forms.Label
		Me.txtFixedLine = New System.Windows.Forms.TextBox
		Me._optLabelFormat_1 = New System.Windows.Forms.RadioButton
		Me._optLabelFormat_0 = New System.Windows.Forms.RadioButton
		Me.lblFixedLine = New System.Windows.Forms.Label
		Me.fraLabelFormat.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.Text = "Label File Settings"
		Me.ClientSize = New System.Drawing.Size(238, 169)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
AutoScaleMode = Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.MaximizeBox = True
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmConvertLabel"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = Me.cmdCancel
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.Size = New System.Drawing.Size(65, 25)
		Me.cmdCancel.Location = New System.Drawing.Point(168, 136)
		Me.cmdCancel.TabIndex = 8
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.CausesValidation = True
		Me.cmdCancel.Enabled = True
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.TabStop = True
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdRun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdRun.Text = "Run"
		Me.cmdRun.Size = New System.Drawing.Size(65, 25)
		Me.cmdRun.Location = New System.Drawing.Point(96, 136)
		Me.cmdRun.TabIndex = 7
		Me.cmdRun.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRun.BackColor = System.Drawing.SystemColors.Control
		Me.cmdRun.CausesValidation = True
		Me.cmdRun.Enabled = True
		Me.cmdRun.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRun.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRun.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRun.TabStop = True
		Me.cmdRun.Name = "cmdRun"
		Me.fraLabelFormat.Text = "Label Format"
		Me.fraLabelFormat.Size = New System.Drawing.Size(225, 121)
		Me.fraLabelFormat.Location = New System.Drawing.Point(8, 8)
		Me.fraLabelFormat.TabIndex = 0
		Me.fraLabelFormat.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraLabelFormat.BackColor = System.Drawing.SystemColors.Control
		Me.fraLabelFormat.Enabled = True
		Me.fraLabelFormat.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraLabelFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraLabelFormat.Visible = True
		Me.fraLabelFormat.Padding = New System.Windows.Forms.Padding(0)
		Me.fraLabelFormat.Name = "fraLabelFormat"
		Me._optLabelFormat_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optLabelFormat_2.Text = "Form Feed Separated"
		Me._optLabelFormat_2.Size = New System.Drawing.Size(201, 17)
		Me._optLabelFormat_2.Location = New System.Drawing.Point(16, 48)
		Me._optLabelFormat_2.TabIndex = 2
		Me._optLabelFormat_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optLabelFormat_2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optLabelFormat_2.BackColor = System.Drawing.SystemColors.Control
		Me._optLabelFormat_2.CausesValidation = True
		Me._optLabelFormat_2.Enabled = True
		Me._optLabelFormat_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optLabelFormat_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optLabelFormat_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optLabelFormat_2.Appearance = System.Windows.Forms.Appearance.Normal
		Me._optLabelFormat_2.TabStop = True
		Me._optLabelFormat_2.Checked = False
		Me._optLabelFormat_2.Visible = True
		Me._optLabelFormat_2.Name = "_optLabelFormat_2"
		Me.udFixedLine.Size = New System.Drawing.Size(17, 19)
		Me.udFixedLine.Location = New System.Drawing.Point(154, 88)
		Me.udFixedLine.TabIndex = 5
		Me.udFixedLine.Text = "udFixedLine"
		Me.udFixedLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.udFixedLine.BackColor = System.Drawing.Color.Red
		Me.udFixedLine.Name = "udFixedLine"
		Me.txtFixedLine.AutoSize = False
		Me.txtFixedLine.Enabled = False
		Me.txtFixedLine.Size = New System.Drawing.Size(26, 19)
		Me.txtFixedLine.Location = New System.Drawing.Point(128, 88)
		Me.txtFixedLine.TabIndex = 4
		Me.txtFixedLine.Tag = "lines"
		Me.txtFixedLine.Text = "1"
		Me.txtFixedLine.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtFixedLine.AcceptsReturn = True
		Me.txtFixedLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtFixedLine.BackColor = System.Drawing.SystemColors.Window
		Me.txtFixedLine.CausesValidation = True
		Me.txtFixedLine.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFixedLine.HideSelection = True
		Me.txtFixedLine.ReadOnly = False
		Me.txtFixedLine.MaxLength = 0
		Me.txtFixedLine.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFixedLine.MultiLine = False
		Me.txtFixedLine.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFixedLine.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtFixedLine.TabStop = True
		Me.txtFixedLine.Visible = True
		Me.txtFixedLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtFixedLine.Name = "txtFixedLine"
		Me._optLabelFormat_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optLabelFormat_1.Text = "Fixed Line"
		Me._optLabelFormat_1.Size = New System.Drawing.Size(201, 17)
		Me._optLabelFormat_1.Location = New System.Drawing.Point(16, 72)
		Me._optLabelFormat_1.TabIndex = 3
		Me._optLabelFormat_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optLabelFormat_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optLabelFormat_1.BackColor = System.Drawing.SystemColors.Control
		Me._optLabelFormat_1.CausesValidation = True
		Me._optLabelFormat_1.Enabled = True
		Me._optLabelFormat_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optLabelFormat_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optLabelFormat_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optLabelFormat_1.Appearance = System.Windows.Forms.Appearance.Normal
		Me._optLabelFormat_1.TabStop = True
		Me._optLabelFormat_1.Checked = False
		Me._optLabelFormat_1.Visible = True
		Me._optLabelFormat_1.Name = "_optLabelFormat_1"
		Me._optLabelFormat_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optLabelFormat_0.Text = "Line Feed Separated"
		Me._optLabelFormat_0.Size = New System.Drawing.Size(201, 17)
		Me._optLabelFormat_0.Location = New System.Drawing.Point(16, 24)
		Me._optLabelFormat_0.TabIndex = 1
		Me._optLabelFormat_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._optLabelFormat_0.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._optLabelFormat_0.BackColor = System.Drawing.SystemColors.Control
		Me._optLabelFormat_0.CausesValidation = True
		Me._optLabelFormat_0.Enabled = True
		Me._optLabelFormat_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optLabelFormat_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optLabelFormat_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optLabelFormat_0.Appearance = System.Windows.Forms.Appearance.Normal
		Me._optLabelFormat_0.TabStop = True
		Me._optLabelFormat_0.Checked = False
		Me._optLabelFormat_0.Visible = True
		Me._optLabelFormat_0.Name = "_optLabelFormat_0"
		Me.lblFixedLine.Text = "Lines Per Label:"
		Me.lblFixedLine.Enabled = False
		Me.lblFixedLine.Size = New System.Drawing.Size(81, 25)
		Me.lblFixedLine.Location = New System.Drawing.Point(48, 88)
		Me.lblFixedLine.TabIndex = 6
		Me.lblFixedLine.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFixedLine.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.lblFixedLine.BackColor = System.Drawing.SystemColors.Control
		Me.lblFixedLine.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFixedLine.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFixedLine.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFixedLine.UseMnemonic = True
		Me.lblFixedLine.Visible = True
		Me.lblFixedLine.AutoSize = False
		Me.lblFixedLine.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.lblFixedLine.Name = "lblFixedLine"
		Me.Controls.Add(cmdCancel)
		Me.Controls.Add(cmdRun)
		Me.Controls.Add(fraLabelFormat)
		Me.fraLabelFormat.Controls.Add(_optLabelFormat_2)
		Me.fraLabelFormat.Controls.Add(udFixedLine)
		Me.fraLabelFormat.Controls.Add(txtFixedLine)
		Me.fraLabelFormat.Controls.Add(_optLabelFormat_1)
		Me.fraLabelFormat.Controls.Add(_optLabelFormat_0)
		Me.fraLabelFormat.Controls.Add(lblFixedLine)
		Me.fraLabelFormat.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
