<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormStartupScreen2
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
    Public WithEvents lstAutoSaveJobs As System.Windows.Forms.ListBox
    Public WithEvents optWizard As System.Windows.Forms.RadioButton
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents optOpenRecentJob As System.Windows.Forms.RadioButton
    Public WithEvents optOpenJob As System.Windows.Forms.RadioButton
    Public WithEvents optCreateNewJob As System.Windows.Forms.RadioButton
    Public WithEvents lblAutoSaveDiskSpace As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.lstAutoSaveJobs = New System.Windows.Forms.ListBox
        Me.optWizard = New System.Windows.Forms.RadioButton
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.optOpenRecentJob = New System.Windows.Forms.RadioButton
        Me.optOpenJob = New System.Windows.Forms.RadioButton
        Me.optCreateNewJob = New System.Windows.Forms.RadioButton
        Me.lblAutoSaveDiskSpace = New System.Windows.Forms.Label
        Me.tabJobs = New System.Windows.Forms.TabControl
        Me.tabPageAllJobs = New System.Windows.Forms.TabPage
        Me.lstRecentJobs = New System.Windows.Forms.ListView
        Me.clmRecentName = New System.Windows.Forms.ColumnHeader
        Me.clmRecentDate = New System.Windows.Forms.ColumnHeader
        Me.tabPageLocalJobs = New System.Windows.Forms.TabPage
        Me.lstLocalJobs = New System.Windows.Forms.ListView
        Me.clmLocalName = New System.Windows.Forms.ColumnHeader
        Me.clmLocalDate = New System.Windows.Forms.ColumnHeader
        Me.tabPageRemoteJobs = New System.Windows.Forms.TabPage
        Me.lstRemoteJobs = New System.Windows.Forms.ListView
        Me.clmRemoteName = New System.Windows.Forms.ColumnHeader
        Me.clmRemoteStatus = New System.Windows.Forms.ColumnHeader
        Me.clmRemoteDate = New System.Windows.Forms.ColumnHeader
        Me.tabPageAutosaves = New System.Windows.Forms.TabPage
        Me.lblMainTitle = New System.Windows.Forms.Label
        Me.picImageBackground = New System.Windows.Forms.PictureBox
        Me.lblTrademark = New System.Windows.Forms.Label
        Me.tabJobs.SuspendLayout()
        Me.tabPageAllJobs.SuspendLayout()
        Me.tabPageLocalJobs.SuspendLayout()
        Me.tabPageRemoteJobs.SuspendLayout()
        Me.tabPageAutosaves.SuspendLayout()
        CType(Me.picImageBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstAutoSaveJobs
        '
        Me.lstAutoSaveJobs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAutoSaveJobs.BackColor = System.Drawing.SystemColors.Window
        Me.lstAutoSaveJobs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstAutoSaveJobs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstAutoSaveJobs.ItemHeight = 16
        Me.lstAutoSaveJobs.Location = New System.Drawing.Point(0, 0)
        Me.lstAutoSaveJobs.Name = "lstAutoSaveJobs"
        Me.lstAutoSaveJobs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstAutoSaveJobs.Size = New System.Drawing.Size(410, 148)
        Me.lstAutoSaveJobs.TabIndex = 9
        '
        'optWizard
        '
        Me.optWizard.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.optWizard.BackColor = System.Drawing.Color.White
        Me.optWizard.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWizard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWizard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWizard.Location = New System.Drawing.Point(224, 247)
        Me.optWizard.Name = "optWizard"
        Me.optWizard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optWizard.Size = New System.Drawing.Size(193, 25)
        Me.optWizard.TabIndex = 1
        Me.optWizard.Text = "Use the Job &Wizard"
        Me.optWizard.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(235, 504)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(101, 504)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'optOpenRecentJob
        '
        Me.optOpenRecentJob.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.optOpenRecentJob.BackColor = System.Drawing.Color.White
        Me.optOpenRecentJob.Checked = True
        Me.optOpenRecentJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOpenRecentJob.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOpenRecentJob.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOpenRecentJob.Location = New System.Drawing.Point(224, 271)
        Me.optOpenRecentJob.Name = "optOpenRecentJob"
        Me.optOpenRecentJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOpenRecentJob.Size = New System.Drawing.Size(193, 25)
        Me.optOpenRecentJob.TabIndex = 3
        Me.optOpenRecentJob.TabStop = True
        Me.optOpenRecentJob.Text = "Open a &Recent Job"
        Me.optOpenRecentJob.UseVisualStyleBackColor = False
        '
        'optOpenJob
        '
        Me.optOpenJob.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.optOpenJob.BackColor = System.Drawing.Color.White
        Me.optOpenJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOpenJob.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOpenJob.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOpenJob.Location = New System.Drawing.Point(24, 271)
        Me.optOpenJob.Name = "optOpenJob"
        Me.optOpenJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOpenJob.Size = New System.Drawing.Size(185, 25)
        Me.optOpenJob.TabIndex = 2
        Me.optOpenJob.Text = "Open an &Existing Job"
        Me.optOpenJob.UseVisualStyleBackColor = False
        '
        'optCreateNewJob
        '
        Me.optCreateNewJob.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.optCreateNewJob.BackColor = System.Drawing.Color.White
        Me.optCreateNewJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCreateNewJob.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCreateNewJob.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCreateNewJob.Location = New System.Drawing.Point(24, 247)
        Me.optCreateNewJob.Name = "optCreateNewJob"
        Me.optCreateNewJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCreateNewJob.Size = New System.Drawing.Size(193, 25)
        Me.optCreateNewJob.TabIndex = 0
        Me.optCreateNewJob.Text = "Create a &New Job"
        Me.optCreateNewJob.UseVisualStyleBackColor = False
        '
        'lblAutoSaveDiskSpace
        '
        Me.lblAutoSaveDiskSpace.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblAutoSaveDiskSpace.BackColor = System.Drawing.Color.White
        Me.lblAutoSaveDiskSpace.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAutoSaveDiskSpace.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoSaveDiskSpace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutoSaveDiskSpace.Location = New System.Drawing.Point(3, 484)
        Me.lblAutoSaveDiskSpace.Name = "lblAutoSaveDiskSpace"
        Me.lblAutoSaveDiskSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAutoSaveDiskSpace.Size = New System.Drawing.Size(403, 17)
        Me.lblAutoSaveDiskSpace.TabIndex = 8
        Me.lblAutoSaveDiskSpace.Text = "AutoSave directory size:"
        Me.lblAutoSaveDiskSpace.Visible = False
        '
        'tabJobs
        '
        Me.tabJobs.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.tabJobs.Controls.Add(Me.tabPageAllJobs)
        Me.tabJobs.Controls.Add(Me.tabPageLocalJobs)
        Me.tabJobs.Controls.Add(Me.tabPageRemoteJobs)
        Me.tabJobs.Controls.Add(Me.tabPageAutosaves)
        Me.tabJobs.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabJobs.Location = New System.Drawing.Point(2, 302)
        Me.tabJobs.Name = "tabJobs"
        Me.tabJobs.SelectedIndex = 0
        Me.tabJobs.Size = New System.Drawing.Size(418, 179)
        Me.tabJobs.TabIndex = 13
        '
        'tabPageAllJobs
        '
        Me.tabPageAllJobs.Controls.Add(Me.lstRecentJobs)
        Me.tabPageAllJobs.Location = New System.Drawing.Point(4, 25)
        Me.tabPageAllJobs.Name = "tabPageAllJobs"
        Me.tabPageAllJobs.Size = New System.Drawing.Size(410, 150)
        Me.tabPageAllJobs.TabIndex = 3
        Me.tabPageAllJobs.Text = "All Jobs"
        Me.tabPageAllJobs.UseVisualStyleBackColor = True
        '
        'lstRecentJobs
        '
        Me.lstRecentJobs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstRecentJobs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmRecentName, Me.clmRecentDate})
        Me.lstRecentJobs.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstRecentJobs.HideSelection = False
        Me.lstRecentJobs.Location = New System.Drawing.Point(0, 1)
        Me.lstRecentJobs.MultiSelect = False
        Me.lstRecentJobs.Name = "lstRecentJobs"
        Me.lstRecentJobs.Size = New System.Drawing.Size(410, 148)
        Me.lstRecentJobs.TabIndex = 6
        Me.lstRecentJobs.UseCompatibleStateImageBehavior = False
        Me.lstRecentJobs.View = System.Windows.Forms.View.Details
        '
        'clmRecentName
        '
        Me.clmRecentName.Text = ""
        Me.clmRecentName.Width = 400
        '
        'clmRecentDate
        '
        Me.clmRecentDate.Text = ""
        Me.clmRecentDate.Width = 120
        '
        'tabPageLocalJobs
        '
        Me.tabPageLocalJobs.Controls.Add(Me.lstLocalJobs)
        Me.tabPageLocalJobs.Location = New System.Drawing.Point(4, 25)
        Me.tabPageLocalJobs.Name = "tabPageLocalJobs"
        Me.tabPageLocalJobs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageLocalJobs.Size = New System.Drawing.Size(410, 150)
        Me.tabPageLocalJobs.TabIndex = 0
        Me.tabPageLocalJobs.Text = "Local Jobs"
        Me.tabPageLocalJobs.UseVisualStyleBackColor = True
        '
        'lstLocalJobs
        '
        Me.lstLocalJobs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLocalJobs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmLocalName, Me.clmLocalDate})
        Me.lstLocalJobs.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstLocalJobs.HideSelection = False
        Me.lstLocalJobs.Location = New System.Drawing.Point(0, 0)
        Me.lstLocalJobs.MultiSelect = False
        Me.lstLocalJobs.Name = "lstLocalJobs"
        Me.lstLocalJobs.Size = New System.Drawing.Size(410, 148)
        Me.lstLocalJobs.TabIndex = 0
        Me.lstLocalJobs.UseCompatibleStateImageBehavior = False
        Me.lstLocalJobs.View = System.Windows.Forms.View.Details
        '
        'clmLocalName
        '
        Me.clmLocalName.Text = ""
        Me.clmLocalName.Width = 400
        '
        'clmLocalDate
        '
        Me.clmLocalDate.Text = ""
        Me.clmLocalDate.Width = 120
        '
        'tabPageRemoteJobs
        '
        Me.tabPageRemoteJobs.Controls.Add(Me.lstRemoteJobs)
        Me.tabPageRemoteJobs.Location = New System.Drawing.Point(4, 25)
        Me.tabPageRemoteJobs.Name = "tabPageRemoteJobs"
        Me.tabPageRemoteJobs.Size = New System.Drawing.Size(410, 150)
        Me.tabPageRemoteJobs.TabIndex = 2
        Me.tabPageRemoteJobs.Text = "Remote Jobs"
        Me.tabPageRemoteJobs.UseVisualStyleBackColor = True
        '
        'lstRemoteJobs
        '
        Me.lstRemoteJobs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstRemoteJobs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmRemoteName, Me.clmRemoteStatus, Me.clmRemoteDate})
        Me.lstRemoteJobs.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstRemoteJobs.HideSelection = False
        Me.lstRemoteJobs.Location = New System.Drawing.Point(0, 0)
        Me.lstRemoteJobs.MultiSelect = False
        Me.lstRemoteJobs.Name = "lstRemoteJobs"
        Me.lstRemoteJobs.Size = New System.Drawing.Size(410, 150)
        Me.lstRemoteJobs.TabIndex = 0
        Me.lstRemoteJobs.UseCompatibleStateImageBehavior = False
        Me.lstRemoteJobs.View = System.Windows.Forms.View.Details
        '
        'clmRemoteName
        '
        Me.clmRemoteName.Text = ""
        Me.clmRemoteName.Width = 5
        '
        'clmRemoteStatus
        '
        Me.clmRemoteStatus.Text = ""
        Me.clmRemoteStatus.Width = 100
        '
        'clmRemoteDate
        '
        Me.clmRemoteDate.Text = ""
        Me.clmRemoteDate.Width = 150
        '
        'tabPageAutosaves
        '
        Me.tabPageAutosaves.Controls.Add(Me.lstAutoSaveJobs)
        Me.tabPageAutosaves.Location = New System.Drawing.Point(4, 25)
        Me.tabPageAutosaves.Name = "tabPageAutosaves"
        Me.tabPageAutosaves.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageAutosaves.Size = New System.Drawing.Size(410, 150)
        Me.tabPageAutosaves.TabIndex = 1
        Me.tabPageAutosaves.Text = "AutoSaved Jobs"
        Me.tabPageAutosaves.UseVisualStyleBackColor = True
        '
        'lblMainTitle
        '
        Me.lblMainTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblMainTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainTitle.ForeColor = System.Drawing.Color.White
        Me.lblMainTitle.Location = New System.Drawing.Point(126, 100)
        Me.lblMainTitle.Name = "lblMainTitle"
        Me.lblMainTitle.Size = New System.Drawing.Size(172, 44)
        Me.lblMainTitle.TabIndex = 17
        Me.lblMainTitle.Text = "iAddress"
        '
        'picImageBackground
        '
        Me.picImageBackground.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picImageBackground.Image = Global.iAddress.My.Resources.Resources.Splash_Screen_Final
        Me.picImageBackground.Location = New System.Drawing.Point(0, 0)
        Me.picImageBackground.Name = "picImageBackground"
        Me.picImageBackground.Size = New System.Drawing.Size(422, 241)
        Me.picImageBackground.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picImageBackground.TabIndex = 19
        Me.picImageBackground.TabStop = False
        '
        'lblTrademark
        '
        Me.lblTrademark.BackColor = System.Drawing.Color.Transparent
        Me.lblTrademark.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrademark.ForeColor = System.Drawing.Color.White
        Me.lblTrademark.Location = New System.Drawing.Point(272, 100)
        Me.lblTrademark.Name = "lblTrademark"
        Me.lblTrademark.Size = New System.Drawing.Size(30, 30)
        Me.lblTrademark.TabIndex = 18
        Me.lblTrademark.Text = "™"
        '
        'FormStartupScreen2
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(422, 535)
        Me.Controls.Add(Me.lblTrademark)
        Me.Controls.Add(Me.lblMainTitle)
        Me.Controls.Add(Me.tabJobs)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.optOpenRecentJob)
        Me.Controls.Add(Me.optOpenJob)
        Me.Controls.Add(Me.lblAutoSaveDiskSpace)
        Me.Controls.Add(Me.picImageBackground)
        Me.Controls.Add(Me.optWizard)
        Me.Controls.Add(Me.optCreateNewJob)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = Global.iAddress.My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormStartupScreen2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Welcome to iAddress™"
        Me.tabJobs.ResumeLayout(False)
        Me.tabPageAllJobs.ResumeLayout(False)
        Me.tabPageLocalJobs.ResumeLayout(False)
        Me.tabPageRemoteJobs.ResumeLayout(False)
        Me.tabPageAutosaves.ResumeLayout(False)
        CType(Me.picImageBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

    Friend WithEvents tabJobs As System.Windows.Forms.TabControl
    Friend WithEvents tabPageLocalJobs As System.Windows.Forms.TabPage
    Friend WithEvents tabPageAutosaves As System.Windows.Forms.TabPage
    Friend WithEvents tabPageRemoteJobs As System.Windows.Forms.TabPage
    Friend WithEvents tabPageAllJobs As System.Windows.Forms.TabPage
    Friend WithEvents lstRecentJobs As System.Windows.Forms.ListView
    Friend WithEvents lstLocalJobs As System.Windows.Forms.ListView
    Friend WithEvents lstRemoteJobs As System.Windows.Forms.ListView
    Friend WithEvents clmRecentName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmLocalName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmRemoteName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmRecentDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmLocalDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmRemoteDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmRemoteStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblMainTitle As System.Windows.Forms.Label
    Friend WithEvents picImageBackground As System.Windows.Forms.PictureBox
    Friend WithEvents lblTrademark As System.Windows.Forms.Label
End Class
