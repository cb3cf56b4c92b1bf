<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMakeIntegrationConfig
	Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents txtConfigFilePath As System.Windows.Forms.TextBox
	Public WithEvents chkSelectAll As System.Windows.Forms.CheckBox
	Public WithEvents chkSSF As System.Windows.Forms.CheckBox
	Public WithEvents chkMailDat As System.Windows.Forms.CheckBox
	Public WithEvents chkCompletedJob As System.Windows.Forms.CheckBox
	Public WithEvents chkExportRPT As System.Windows.Forms.CheckBox
	Public WithEvents chkExport As System.Windows.Forms.CheckBox
	Public WithEvents chkPalletPlacards As System.Windows.Forms.CheckBox
	Public WithEvents chkContainerTags As System.Windows.Forms.CheckBox
	Public WithEvents chkPeriodicalReports As System.Windows.Forms.CheckBox
	Public WithEvents chkPostageStatement As System.Windows.Forms.CheckBox
	Public WithEvents chkStatementOfMailing As System.Windows.Forms.CheckBox
	Public WithEvents chkQualificationReport As System.Windows.Forms.CheckBox
	Public WithEvents frame As System.Windows.Forms.GroupBox
	Public WithEvents lblConfigFilePath As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.txtConfigFilePath = New System.Windows.Forms.TextBox()
        Me.chkSelectAll = New System.Windows.Forms.CheckBox()
        Me.frame = New System.Windows.Forms.GroupBox()
        Me.chkSSF = New System.Windows.Forms.CheckBox()
        Me.chkMailDat = New System.Windows.Forms.CheckBox()
        Me.chkCompletedJob = New System.Windows.Forms.CheckBox()
        Me.chkExportRPT = New System.Windows.Forms.CheckBox()
        Me.chkExport = New System.Windows.Forms.CheckBox()
        Me.chkPalletPlacards = New System.Windows.Forms.CheckBox()
        Me.chkContainerTags = New System.Windows.Forms.CheckBox()
        Me.chkPeriodicalReports = New System.Windows.Forms.CheckBox()
        Me.chkPostageStatement = New System.Windows.Forms.CheckBox()
        Me.chkStatementOfMailing = New System.Windows.Forms.CheckBox()
        Me.chkQualificationReport = New System.Windows.Forms.CheckBox()
        Me.lblConfigFilePath = New System.Windows.Forms.Label()
        Me.frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(233, 256)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(57, 31)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(299, 256)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(57, 31)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(317, 217)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(38, 26)
        Me.cmdBrowse.TabIndex = 12
        Me.cmdBrowse.Text = "..."
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'txtConfigFilePath
        '
        Me.txtConfigFilePath.AcceptsReturn = True
        Me.txtConfigFilePath.BackColor = System.Drawing.SystemColors.Window
        Me.txtConfigFilePath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtConfigFilePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtConfigFilePath.Location = New System.Drawing.Point(9, 217)
        Me.txtConfigFilePath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConfigFilePath.MaxLength = 0
        Me.txtConfigFilePath.Name = "txtConfigFilePath"
        Me.txtConfigFilePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtConfigFilePath.Size = New System.Drawing.Size(299, 23)
        Me.txtConfigFilePath.TabIndex = 11
        '
        'chkSelectAll
        '
        Me.chkSelectAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSelectAll.Checked = True
        Me.chkSelectAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSelectAll.Location = New System.Drawing.Point(9, 10)
        Me.chkSelectAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelectAll.Size = New System.Drawing.Size(206, 21)
        Me.chkSelectAll.TabIndex = 1
        Me.chkSelectAll.Text = "Select All"
        Me.chkSelectAll.UseVisualStyleBackColor = False
        '
        'frame
        '
        Me.frame.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frame.Controls.Add(Me.chkSSF)
        Me.frame.Controls.Add(Me.chkMailDat)
        Me.frame.Controls.Add(Me.chkCompletedJob)
        Me.frame.Controls.Add(Me.chkExportRPT)
        Me.frame.Controls.Add(Me.chkExport)
        Me.frame.Controls.Add(Me.chkPalletPlacards)
        Me.frame.Controls.Add(Me.chkContainerTags)
        Me.frame.Controls.Add(Me.chkPeriodicalReports)
        Me.frame.Controls.Add(Me.chkPostageStatement)
        Me.frame.Controls.Add(Me.chkStatementOfMailing)
        Me.frame.Controls.Add(Me.chkQualificationReport)
        Me.frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frame.Location = New System.Drawing.Point(9, 30)
        Me.frame.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frame.Name = "frame"
        Me.frame.Padding = New System.Windows.Forms.Padding(0)
        Me.frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frame.Size = New System.Drawing.Size(346, 159)
        Me.frame.TabIndex = 0
        Me.frame.TabStop = False
        '
        'chkSSF
        '
        Me.chkSSF.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSSF.Checked = True
        Me.chkSSF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSSF.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSSF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSSF.Location = New System.Drawing.Point(177, 138)
        Me.chkSSF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSSF.Name = "chkSSF"
        Me.chkSSF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSSF.Size = New System.Drawing.Size(160, 21)
        Me.chkSSF.TabIndex = 17
        Me.chkSSF.Text = "Shipping Services File"
        Me.chkSSF.UseVisualStyleBackColor = False
        '
        'chkMailDat
        '
        Me.chkMailDat.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkMailDat.Checked = True
        Me.chkMailDat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMailDat.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMailDat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMailDat.Location = New System.Drawing.Point(177, 118)
        Me.chkMailDat.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMailDat.Name = "chkMailDat"
        Me.chkMailDat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMailDat.Size = New System.Drawing.Size(113, 21)
        Me.chkMailDat.TabIndex = 16
        Me.chkMailDat.Text = "Mail.Dat"
        Me.chkMailDat.UseVisualStyleBackColor = False
        '
        'chkCompletedJob
        '
        Me.chkCompletedJob.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCompletedJob.Checked = True
        Me.chkCompletedJob.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCompletedJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCompletedJob.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCompletedJob.Location = New System.Drawing.Point(9, 138)
        Me.chkCompletedJob.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCompletedJob.Name = "chkCompletedJob"
        Me.chkCompletedJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCompletedJob.Size = New System.Drawing.Size(150, 21)
        Me.chkCompletedJob.TabIndex = 15
        Me.chkCompletedJob.Text = "Completed Job"
        Me.chkCompletedJob.UseVisualStyleBackColor = False
        '
        'chkExportRPT
        '
        Me.chkExportRPT.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkExportRPT.Checked = True
        Me.chkExportRPT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExportRPT.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportRPT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportRPT.Location = New System.Drawing.Point(177, 89)
        Me.chkExportRPT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExportRPT.Name = "chkExportRPT"
        Me.chkExportRPT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportRPT.Size = New System.Drawing.Size(160, 21)
        Me.chkExportRPT.TabIndex = 9
        Me.chkExportRPT.Text = "Export RPT File"
        Me.chkExportRPT.UseVisualStyleBackColor = False
        '
        'chkExport
        '
        Me.chkExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkExport.Checked = True
        Me.chkExport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExport.Location = New System.Drawing.Point(177, 69)
        Me.chkExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExport.Size = New System.Drawing.Size(160, 21)
        Me.chkExport.TabIndex = 8
        Me.chkExport.Text = "Export CSV File"
        Me.chkExport.UseVisualStyleBackColor = False
        '
        'chkPalletPlacards
        '
        Me.chkPalletPlacards.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPalletPlacards.Checked = True
        Me.chkPalletPlacards.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPalletPlacards.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPalletPlacards.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPalletPlacards.Location = New System.Drawing.Point(177, 39)
        Me.chkPalletPlacards.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPalletPlacards.Name = "chkPalletPlacards"
        Me.chkPalletPlacards.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPalletPlacards.Size = New System.Drawing.Size(160, 21)
        Me.chkPalletPlacards.TabIndex = 7
        Me.chkPalletPlacards.Text = "Pallet Placards"
        Me.chkPalletPlacards.UseVisualStyleBackColor = False
        '
        'chkContainerTags
        '
        Me.chkContainerTags.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkContainerTags.Checked = True
        Me.chkContainerTags.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkContainerTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkContainerTags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkContainerTags.Location = New System.Drawing.Point(177, 20)
        Me.chkContainerTags.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkContainerTags.Name = "chkContainerTags"
        Me.chkContainerTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkContainerTags.Size = New System.Drawing.Size(160, 21)
        Me.chkContainerTags.TabIndex = 6
        Me.chkContainerTags.Text = "Container Tags"
        Me.chkContainerTags.UseVisualStyleBackColor = False
        '
        'chkPeriodicalReports
        '
        Me.chkPeriodicalReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPeriodicalReports.Checked = True
        Me.chkPeriodicalReports.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPeriodicalReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPeriodicalReports.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPeriodicalReports.Location = New System.Drawing.Point(9, 79)
        Me.chkPeriodicalReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPeriodicalReports.Name = "chkPeriodicalReports"
        Me.chkPeriodicalReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPeriodicalReports.Size = New System.Drawing.Size(160, 21)
        Me.chkPeriodicalReports.TabIndex = 5
        Me.chkPeriodicalReports.Text = "Periodical Reports"
        Me.chkPeriodicalReports.UseVisualStyleBackColor = False
        '
        'chkPostageStatement
        '
        Me.chkPostageStatement.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPostageStatement.Checked = True
        Me.chkPostageStatement.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPostageStatement.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPostageStatement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPostageStatement.Location = New System.Drawing.Point(9, 59)
        Me.chkPostageStatement.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPostageStatement.Name = "chkPostageStatement"
        Me.chkPostageStatement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPostageStatement.Size = New System.Drawing.Size(160, 21)
        Me.chkPostageStatement.TabIndex = 4
        Me.chkPostageStatement.Text = "Postage Statement"
        Me.chkPostageStatement.UseVisualStyleBackColor = False
        '
        'chkStatementOfMailing
        '
        Me.chkStatementOfMailing.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkStatementOfMailing.Checked = True
        Me.chkStatementOfMailing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStatementOfMailing.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStatementOfMailing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStatementOfMailing.Location = New System.Drawing.Point(9, 39)
        Me.chkStatementOfMailing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkStatementOfMailing.Name = "chkStatementOfMailing"
        Me.chkStatementOfMailing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStatementOfMailing.Size = New System.Drawing.Size(160, 21)
        Me.chkStatementOfMailing.TabIndex = 3
        Me.chkStatementOfMailing.Text = "Parameter Report"
        Me.chkStatementOfMailing.UseVisualStyleBackColor = False
        '
        'chkQualificationReport
        '
        Me.chkQualificationReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkQualificationReport.Checked = True
        Me.chkQualificationReport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQualificationReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQualificationReport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQualificationReport.Location = New System.Drawing.Point(9, 20)
        Me.chkQualificationReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkQualificationReport.Name = "chkQualificationReport"
        Me.chkQualificationReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQualificationReport.Size = New System.Drawing.Size(160, 21)
        Me.chkQualificationReport.TabIndex = 2
        Me.chkQualificationReport.Text = "Qualification Report"
        Me.chkQualificationReport.UseVisualStyleBackColor = False
        '
        'lblConfigFilePath
        '
        Me.lblConfigFilePath.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblConfigFilePath.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConfigFilePath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConfigFilePath.Location = New System.Drawing.Point(9, 197)
        Me.lblConfigFilePath.Name = "lblConfigFilePath"
        Me.lblConfigFilePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConfigFilePath.Size = New System.Drawing.Size(150, 21)
        Me.lblConfigFilePath.TabIndex = 10
        Me.lblConfigFilePath.Text = "Configuration File Path"
        '
        'FormMakeIntegrationConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(364, 293)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.txtConfigFilePath)
        Me.Controls.Add(Me.chkSelectAll)
        Me.Controls.Add(Me.frame)
        Me.Controls.Add(Me.lblConfigFilePath)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMakeIntegrationConfig"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Make Integration Configuration File"
        Me.frame.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
