<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormJobWizardSelection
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
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optRunJob = New System.Windows.Forms.RadioButton()
        Me.optCanadianJobWizard = New System.Windows.Forms.RadioButton()
        Me.optJobWizardAmerican = New System.Windows.Forms.RadioButton()
        Me.lblTrademark = New System.Windows.Forms.Label()
        Me.lblMainTitle = New System.Windows.Forms.Label()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(47, 266)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(94, 31)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(181, 266)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(94, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Image1
        '
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = My.Resources.Resources.Splash_Screen_Final
        Me.Image1.Location = New System.Drawing.Point(0, 0)
        Me.Image1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(322, 140)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 5
        Me.Image1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.optRunJob)
        Me.Panel1.Controls.Add(Me.optCanadianJobWizard)
        Me.Panel1.Controls.Add(Me.optJobWizardAmerican)
        Me.Panel1.Location = New System.Drawing.Point(0, 147)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(322, 102)
        Me.Panel1.TabIndex = 6
        '
        'optRunJob
        '
        Me.optRunJob.BackColor = System.Drawing.Color.White
        Me.optRunJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRunJob.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRunJob.Location = New System.Drawing.Point(50, 69)
        Me.optRunJob.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optRunJob.Name = "optRunJob"
        Me.optRunJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRunJob.Size = New System.Drawing.Size(225, 21)
        Me.optRunJob.TabIndex = 7
        Me.optRunJob.TabStop = True
        Me.optRunJob.Text = "Run Existing Job"
        Me.optRunJob.UseVisualStyleBackColor = False
        '
        'optCanadianJobWizard
        '
        Me.optCanadianJobWizard.BackColor = System.Drawing.Color.White
        Me.optCanadianJobWizard.Checked = True
        Me.optCanadianJobWizard.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCanadianJobWizard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCanadianJobWizard.Location = New System.Drawing.Point(50, 10)
        Me.optCanadianJobWizard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optCanadianJobWizard.Name = "optCanadianJobWizard"
        Me.optCanadianJobWizard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCanadianJobWizard.Size = New System.Drawing.Size(225, 21)
        Me.optCanadianJobWizard.TabIndex = 6
        Me.optCanadianJobWizard.TabStop = True
        Me.optCanadianJobWizard.Text = "Job Wizard Canadian"
        Me.optCanadianJobWizard.UseVisualStyleBackColor = False
        '
        'optJobWizardAmerican
        '
        Me.optJobWizardAmerican.BackColor = System.Drawing.Color.White
        Me.optJobWizardAmerican.Cursor = System.Windows.Forms.Cursors.Default
        Me.optJobWizardAmerican.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optJobWizardAmerican.Location = New System.Drawing.Point(50, 39)
        Me.optJobWizardAmerican.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optJobWizardAmerican.Name = "optJobWizardAmerican"
        Me.optJobWizardAmerican.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optJobWizardAmerican.Size = New System.Drawing.Size(225, 21)
        Me.optJobWizardAmerican.TabIndex = 5
        Me.optJobWizardAmerican.TabStop = True
        Me.optJobWizardAmerican.Text = "Job Wizard American"
        Me.optJobWizardAmerican.UseVisualStyleBackColor = False
        '
        'lblTrademark
        '
        Me.lblTrademark.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.lblTrademark.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lblTrademark.ForeColor = System.Drawing.Color.White
        Me.lblTrademark.Location = New System.Drawing.Point(222, 51)
        Me.lblTrademark.Name = "lblTrademark"
        Me.lblTrademark.Size = New System.Drawing.Size(29, 17)
        Me.lblTrademark.TabIndex = 8
        Me.lblTrademark.Text = "™"
        '
        'lblMainTitle
        '
        Me.lblMainTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.lblMainTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        Me.lblMainTitle.ForeColor = System.Drawing.Color.White
        Me.lblMainTitle.Location = New System.Drawing.Point(91, 51)
        Me.lblMainTitle.Name = "lblMainTitle"
        Me.lblMainTitle.Size = New System.Drawing.Size(160, 36)
        Me.lblMainTitle.TabIndex = 7
        Me.lblMainTitle.Text = "iAddress"
        '
        'FormJobWizardSelection
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(327, 299)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTrademark)
        Me.Controls.Add(Me.lblMainTitle)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Image1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormJobWizardSelection"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard Selection"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents optRunJob As System.Windows.Forms.RadioButton
    Public WithEvents optCanadianJobWizard As System.Windows.Forms.RadioButton
    Public WithEvents optJobWizardAmerican As System.Windows.Forms.RadioButton
    Friend WithEvents lblTrademark As System.Windows.Forms.Label
    Friend WithEvents lblMainTitle As System.Windows.Forms.Label
#End Region
End Class
