<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSaveJob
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
	Public WithEvents cmdBrowseCompleteJob As System.Windows.Forms.Button
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents lblSortJobName As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents frameSortation As System.Windows.Forms.Panel
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents lblCorrectionJobName As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents frameCorrection As System.Windows.Forms.Panel
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents lblSaveCompleteJobTitle As System.Windows.Forms.Label
	Public WithEvents lblSaveCompleteJob As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSaveJob))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdBrowseCompleteJob = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.frameSortation = New System.Windows.Forms.Panel()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblSortJobName = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.frameCorrection = New System.Windows.Forms.Panel()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.lblCorrectionJobName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblSaveCompleteJobTitle = New System.Windows.Forms.Label()
        Me.lblSaveCompleteJob = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.frameSortation.SuspendLayout()
        Me.frameCorrection.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBrowseCompleteJob
        '
        Me.cmdBrowseCompleteJob.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowseCompleteJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseCompleteJob.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseCompleteJob.Location = New System.Drawing.Point(271, 286)
        Me.cmdBrowseCompleteJob.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowseCompleteJob.Name = "cmdBrowseCompleteJob"
        Me.cmdBrowseCompleteJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseCompleteJob.Size = New System.Drawing.Size(85, 31)
        Me.cmdBrowseCompleteJob.TabIndex = 13
        Me.cmdBrowseCompleteJob.Text = "Browse"
        Me.cmdBrowseCompleteJob.UseVisualStyleBackColor = False
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(82, 6)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(85, 31)
        Me.cmdBack.TabIndex = 4
        Me.cmdBack.Text = "<  &Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'frameSortation
        '
        Me.frameSortation.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frameSortation.Controls.Add(Me.cmdBrowse)
        Me.frameSortation.Controls.Add(Me.lblSortJobName)
        Me.frameSortation.Controls.Add(Me.Label3)
        Me.frameSortation.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameSortation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameSortation.Location = New System.Drawing.Point(19, 187)
        Me.frameSortation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameSortation.Name = "frameSortation"
        Me.frameSortation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSortation.Size = New System.Drawing.Size(346, 60)
        Me.frameSortation.TabIndex = 8
        Me.frameSortation.Text = "Frame1"
        Me.frameSortation.Visible = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(252, 30)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(85, 31)
        Me.cmdBrowse.TabIndex = 1
        Me.cmdBrowse.Text = "B&rowse..."
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'lblSortJobName
        '
        Me.lblSortJobName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSortJobName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSortJobName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSortJobName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSortJobName.Location = New System.Drawing.Point(0, 30)
        Me.lblSortJobName.Name = "lblSortJobName"
        Me.lblSortJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSortJobName.Size = New System.Drawing.Size(243, 30)
        Me.lblSortJobName.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(0, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(328, 21)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Save Job After Sortation"
        '
        'frameCorrection
        '
        Me.frameCorrection.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frameCorrection.Controls.Add(Me.Command1)
        Me.frameCorrection.Controls.Add(Me.lblCorrectionJobName)
        Me.frameCorrection.Controls.Add(Me.Label2)
        Me.frameCorrection.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameCorrection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCorrection.Location = New System.Drawing.Point(19, 118)
        Me.frameCorrection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameCorrection.Name = "frameCorrection"
        Me.frameCorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCorrection.Size = New System.Drawing.Size(337, 60)
        Me.frameCorrection.TabIndex = 6
        Me.frameCorrection.Text = "Frame1"
        Me.frameCorrection.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.Color.White
        Me.Command1.Location = New System.Drawing.Point(252, 30)
        Me.Command1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(85, 31)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "&Browse..."
        Me.Command1.UseVisualStyleBackColor = False
        '
        'lblCorrectionJobName
        '
        Me.lblCorrectionJobName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCorrectionJobName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCorrectionJobName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCorrectionJobName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCorrectionJobName.Location = New System.Drawing.Point(0, 30)
        Me.lblCorrectionJobName.Name = "lblCorrectionJobName"
        Me.lblCorrectionJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCorrectionJobName.Size = New System.Drawing.Size(243, 30)
        Me.lblCorrectionJobName.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(0, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(337, 21)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Save Job After Correction"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(269, 6)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(175, 6)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(85, 31)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'lblSaveCompleteJobTitle
        '
        Me.lblSaveCompleteJobTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSaveCompleteJobTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaveCompleteJobTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaveCompleteJobTitle.Location = New System.Drawing.Point(19, 266)
        Me.lblSaveCompleteJobTitle.Name = "lblSaveCompleteJobTitle"
        Me.lblSaveCompleteJobTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaveCompleteJobTitle.Size = New System.Drawing.Size(337, 21)
        Me.lblSaveCompleteJobTitle.TabIndex = 14
        Me.lblSaveCompleteJobTitle.Text = "Save Complete Job Title"
        '
        'lblSaveCompleteJob
        '
        Me.lblSaveCompleteJob.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSaveCompleteJob.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveCompleteJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaveCompleteJob.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSaveCompleteJob.Location = New System.Drawing.Point(19, 286)
        Me.lblSaveCompleteJob.Name = "lblSaveCompleteJob"
        Me.lblSaveCompleteJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaveCompleteJob.Size = New System.Drawing.Size(243, 30)
        Me.lblSaveCompleteJob.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(346, 104)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "If you want iAddress to automatically save your job after correction and/or sorta" &
    "tion, select the name of the job file name here, otherwise leave blank to skip s" &
    "aving."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 325)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(362, 44)
        Me.Panel1.TabIndex = 15
        '
        'FormSaveJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(362, 370)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblSaveCompleteJob)
        Me.Controls.Add(Me.cmdBrowseCompleteJob)
        Me.Controls.Add(Me.frameSortation)
        Me.Controls.Add(Me.frameCorrection)
        Me.Controls.Add(Me.lblSaveCompleteJobTitle)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSaveJob"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard - Save Job"
        Me.frameSortation.ResumeLayout(False)
        Me.frameCorrection.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
#End Region
End Class
