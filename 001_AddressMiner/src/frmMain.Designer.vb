<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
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
	Public WithEvents cmdOutputBrowse As System.Windows.Forms.Button
	Public WithEvents txtOutput As System.Windows.Forms.TextBox
	Public WithEvents cmdBrowseInput As System.Windows.Forms.Button
	Public WithEvents txtInput As System.Windows.Forms.TextBox
	Public WithEvents chkLabelFile As System.Windows.Forms.CheckBox
	Public WithEvents lblOfficeDownload As System.Windows.Forms.Label
	Public WithEvents lblStatus As System.Windows.Forms.Label
	Public WithEvents lblOutput As System.Windows.Forms.Label
	Public WithEvents lblInput As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkLabelFile = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdRun = New System.Windows.Forms.Button()
        Me.cmdOutputBrowse = New System.Windows.Forms.Button()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.cmdBrowseInput = New System.Windows.Forms.Button()
        Me.txtInput = New System.Windows.Forms.TextBox()
        Me.lblOfficeDownload = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'chkLabelFile
        '
        Me.chkLabelFile.BackColor = System.Drawing.SystemColors.Control
        Me.chkLabelFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLabelFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLabelFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLabelFile.Location = New System.Drawing.Point(4, 144)
        Me.chkLabelFile.Name = "chkLabelFile"
        Me.chkLabelFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLabelFile.Size = New System.Drawing.Size(81, 33)
        Me.chkLabelFile.TabIndex = 7
        Me.chkLabelFile.Text = "Label File"
        Me.ToolTip1.SetToolTip(Me.chkLabelFile, "Check if your file is a label file.")
        Me.chkLabelFile.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(272, 144)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(65, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdRun
        '
        Me.cmdRun.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRun.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRun.Location = New System.Drawing.Point(200, 144)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRun.Size = New System.Drawing.Size(65, 25)
        Me.cmdRun.TabIndex = 0
        Me.cmdRun.Text = "Continue"
        Me.cmdRun.UseVisualStyleBackColor = False
        '
        'cmdOutputBrowse
        '
        Me.cmdOutputBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOutputBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOutputBrowse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOutputBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOutputBrowse.Location = New System.Drawing.Point(272, 88)
        Me.cmdOutputBrowse.Name = "cmdOutputBrowse"
        Me.cmdOutputBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOutputBrowse.Size = New System.Drawing.Size(65, 21)
        Me.cmdOutputBrowse.TabIndex = 5
        Me.cmdOutputBrowse.Text = "Browse"
        Me.cmdOutputBrowse.UseVisualStyleBackColor = False
        '
        'txtOutput
        '
        Me.txtOutput.AcceptsReturn = True
        Me.txtOutput.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutput.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutput.Location = New System.Drawing.Point(16, 88)
        Me.txtOutput.MaxLength = 0
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutput.Size = New System.Drawing.Size(257, 19)
        Me.txtOutput.TabIndex = 4
        Me.txtOutput.TabStop = False
        '
        'cmdBrowseInput
        '
        Me.cmdBrowseInput.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowseInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseInput.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseInput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowseInput.Location = New System.Drawing.Point(272, 48)
        Me.cmdBrowseInput.Name = "cmdBrowseInput"
        Me.cmdBrowseInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseInput.Size = New System.Drawing.Size(65, 19)
        Me.cmdBrowseInput.TabIndex = 3
        Me.cmdBrowseInput.Text = "Browse"
        Me.cmdBrowseInput.UseVisualStyleBackColor = False
        '
        'txtInput
        '
        Me.txtInput.AcceptsReturn = True
        Me.txtInput.BackColor = System.Drawing.SystemColors.Window
        Me.txtInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInput.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInput.Location = New System.Drawing.Point(16, 48)
        Me.txtInput.MaxLength = 0
        Me.txtInput.Name = "txtInput"
        Me.txtInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInput.Size = New System.Drawing.Size(257, 19)
        Me.txtInput.TabIndex = 2
        '
        'lblOfficeDownload
        '
        Me.lblOfficeDownload.BackColor = System.Drawing.SystemColors.Control
        Me.lblOfficeDownload.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOfficeDownload.Enabled = False
        Me.lblOfficeDownload.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOfficeDownload.ForeColor = System.Drawing.Color.Blue
        Me.lblOfficeDownload.Location = New System.Drawing.Point(80, 144)
        Me.lblOfficeDownload.Name = "lblOfficeDownload"
        Me.lblOfficeDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOfficeDownload.Size = New System.Drawing.Size(121, 25)
        Me.lblOfficeDownload.TabIndex = 11
        Me.lblOfficeDownload.Text = "Install Office 2007 Driver"
        Me.lblOfficeDownload.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(8, 112)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(329, 25)
        Me.lblStatus.TabIndex = 10
        Me.lblStatus.Visible = False
        '
        'lblOutput
        '
        Me.lblOutput.BackColor = System.Drawing.SystemColors.Control
        Me.lblOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutput.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutput.Location = New System.Drawing.Point(16, 72)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutput.Size = New System.Drawing.Size(249, 17)
        Me.lblOutput.TabIndex = 8
        Me.lblOutput.Text = "Output File (for unparsed records):"
        '
        'lblInput
        '
        Me.lblInput.BackColor = System.Drawing.SystemColors.Control
        Me.lblInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInput.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInput.Location = New System.Drawing.Point(16, 32)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInput.Size = New System.Drawing.Size(193, 17)
        Me.lblInput.TabIndex = 6
        Me.lblInput.Text = "Input File:"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(342, 177)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdRun)
        Me.Controls.Add(Me.cmdOutputBrowse)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.cmdBrowseInput)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.chkLabelFile)
        Me.Controls.Add(Me.lblOfficeDownload)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.lblInput)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AddressMinerPRO"
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
