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
	Public WithEvents cmdBrowseCompleteJob As System.Windows.Forms.Button
	Public WithEvents lblSaveCompleteJob As System.Windows.Forms.Label
	Public WithEvents lblSaveCompleteJobTitle As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.Panel
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdBrowseSortation As System.Windows.Forms.Button
	Public WithEvents lblSortJobName As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents frameSortation As System.Windows.Forms.Panel
	Public WithEvents cmdBrowseCorrection As System.Windows.Forms.Button
	Public WithEvents lblCorrectionJobName As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents frameCorrection As System.Windows.Forms.Panel
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.cmdBrowseCompleteJob = New System.Windows.Forms.Button()
        Me.lblSaveCompleteJob = New System.Windows.Forms.Label()
        Me.lblSaveCompleteJobTitle = New System.Windows.Forms.Label()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.frameSortation = New System.Windows.Forms.Panel()
        Me.cmdBrowseSortation = New System.Windows.Forms.Button()
        Me.lblSortJobName = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.frameCorrection = New System.Windows.Forms.Panel()
        Me.cmdBrowseCorrection = New System.Windows.Forms.Button()
        Me.lblCorrectionJobName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.frameSortation.SuspendLayout()
        Me.frameCorrection.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame1.Controls.Add(Me.cmdBrowseCompleteJob)
        Me.Frame1.Controls.Add(Me.lblSaveCompleteJob)
        Me.Frame1.Controls.Add(Me.lblSaveCompleteJobTitle)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame1.Location = New System.Drawing.Point(9, 270)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(466, 60)
        Me.Frame1.TabIndex = 12
        '
        'cmdBrowseCompleteJob
        '
        Me.cmdBrowseCompleteJob.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowseCompleteJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseCompleteJob.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseCompleteJob.Location = New System.Drawing.Point(378, 20)
        Me.cmdBrowseCompleteJob.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowseCompleteJob.Name = "cmdBrowseCompleteJob"
        Me.cmdBrowseCompleteJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseCompleteJob.Size = New System.Drawing.Size(85, 31)
        Me.cmdBrowseCompleteJob.TabIndex = 13
        Me.cmdBrowseCompleteJob.Text = "Browse"
        Me.cmdBrowseCompleteJob.UseVisualStyleBackColor = False
        '
        'lblSaveCompleteJob
        '
        Me.lblSaveCompleteJob.BackColor = System.Drawing.Color.White
        Me.lblSaveCompleteJob.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveCompleteJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaveCompleteJob.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSaveCompleteJob.Location = New System.Drawing.Point(0, 20)
        Me.lblSaveCompleteJob.Name = "lblSaveCompleteJob"
        Me.lblSaveCompleteJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaveCompleteJob.Size = New System.Drawing.Size(372, 30)
        Me.lblSaveCompleteJob.TabIndex = 15
        '
        'lblSaveCompleteJobTitle
        '
        Me.lblSaveCompleteJobTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblSaveCompleteJobTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaveCompleteJobTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaveCompleteJobTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblSaveCompleteJobTitle.Name = "lblSaveCompleteJobTitle"
        Me.lblSaveCompleteJobTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaveCompleteJobTitle.Size = New System.Drawing.Size(337, 21)
        Me.lblSaveCompleteJobTitle.TabIndex = 14
        Me.lblSaveCompleteJobTitle.Text = "Save Complete Job"
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(208, 375)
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
        Me.frameSortation.BackColor = System.Drawing.Color.White
        Me.frameSortation.Controls.Add(Me.cmdBrowseSortation)
        Me.frameSortation.Controls.Add(Me.lblSortJobName)
        Me.frameSortation.Controls.Add(Me.Label3)
        Me.frameSortation.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameSortation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameSortation.Location = New System.Drawing.Point(9, 202)
        Me.frameSortation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameSortation.Name = "frameSortation"
        Me.frameSortation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSortation.Size = New System.Drawing.Size(466, 60)
        Me.frameSortation.TabIndex = 8
        Me.frameSortation.Text = "Frame1"
        Me.frameSortation.Visible = False
        '
        'cmdBrowseSortation
        '
        Me.cmdBrowseSortation.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowseSortation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseSortation.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseSortation.Location = New System.Drawing.Point(378, 20)
        Me.cmdBrowseSortation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowseSortation.Name = "cmdBrowseSortation"
        Me.cmdBrowseSortation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseSortation.Size = New System.Drawing.Size(85, 31)
        Me.cmdBrowseSortation.TabIndex = 1
        Me.cmdBrowseSortation.Text = "Browse"
        Me.cmdBrowseSortation.UseVisualStyleBackColor = False
        '
        'lblSortJobName
        '
        Me.lblSortJobName.BackColor = System.Drawing.Color.White
        Me.lblSortJobName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSortJobName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSortJobName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSortJobName.Location = New System.Drawing.Point(0, 20)
        Me.lblSortJobName.Name = "lblSortJobName"
        Me.lblSortJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSortJobName.Size = New System.Drawing.Size(372, 30)
        Me.lblSortJobName.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(328, 21)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Save Job After Sortation"
        '
        'frameCorrection
        '
        Me.frameCorrection.BackColor = System.Drawing.Color.White
        Me.frameCorrection.Controls.Add(Me.cmdBrowseCorrection)
        Me.frameCorrection.Controls.Add(Me.lblCorrectionJobName)
        Me.frameCorrection.Controls.Add(Me.Label2)
        Me.frameCorrection.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameCorrection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCorrection.Location = New System.Drawing.Point(9, 127)
        Me.frameCorrection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameCorrection.Name = "frameCorrection"
        Me.frameCorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCorrection.Size = New System.Drawing.Size(466, 60)
        Me.frameCorrection.TabIndex = 6
        Me.frameCorrection.Text = "Frame1"
        Me.frameCorrection.Visible = False
        '
        'cmdBrowseCorrection
        '
        Me.cmdBrowseCorrection.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowseCorrection.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseCorrection.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseCorrection.Location = New System.Drawing.Point(378, 20)
        Me.cmdBrowseCorrection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowseCorrection.Name = "cmdBrowseCorrection"
        Me.cmdBrowseCorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseCorrection.Size = New System.Drawing.Size(85, 31)
        Me.cmdBrowseCorrection.TabIndex = 0
        Me.cmdBrowseCorrection.Text = "Browse"
        Me.cmdBrowseCorrection.UseVisualStyleBackColor = False
        '
        'lblCorrectionJobName
        '
        Me.lblCorrectionJobName.BackColor = System.Drawing.Color.White
        Me.lblCorrectionJobName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCorrectionJobName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCorrectionJobName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCorrectionJobName.Location = New System.Drawing.Point(0, 20)
        Me.lblCorrectionJobName.Name = "lblCorrectionJobName"
        Me.lblCorrectionJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCorrectionJobName.Size = New System.Drawing.Size(372, 30)
        Me.lblCorrectionJobName.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(337, 21)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Save Job After Correction"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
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
        Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(299, 375)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(85, 31)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.UseVisualStyleBackColor = False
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
        Me.Label1.Size = New System.Drawing.Size(466, 89)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "If you want iAddress to automatically save your job, select the name of the job f" &
    "ile name here; otherwise leave blank to skip saving."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FormSaveJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 412)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.frameSortation)
        Me.Controls.Add(Me.frameCorrection)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNext)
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
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Job Wizard - Save Job"
        Me.Frame1.ResumeLayout(False)
        Me.frameSortation.ResumeLayout(False)
        Me.frameCorrection.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
