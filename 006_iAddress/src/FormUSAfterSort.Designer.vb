<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormUSAfterSort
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
	Public WithEvents chkIncludeProduction As System.Windows.Forms.CheckBox
	Public WithEvents txtPeriodicalReports As System.Windows.Forms.TextBox
	Public WithEvents chkCollate As System.Windows.Forms.CheckBox
	Public WithEvents cmdRender As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents txtPostageStatement As System.Windows.Forms.TextBox
	Public WithEvents txtQualificationReport As System.Windows.Forms.TextBox
	Public WithEvents txtStatementofMailing As System.Windows.Forms.TextBox
	Public WithEvents txtValidationReport As System.Windows.Forms.TextBox
	Public WithEvents txtCassReport As System.Windows.Forms.TextBox
	Public WithEvents lblPeriodicals As System.Windows.Forms.Label
	Public WithEvents lblPostage As System.Windows.Forms.Label
	Public WithEvents lblQualification As System.Windows.Forms.Label
	Public WithEvents lblStatement As System.Windows.Forms.Label
	Public WithEvents lblValidation As System.Windows.Forms.Label
	Public WithEvents lblCass As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormUSAfterSort))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.chkIncludeProduction = New System.Windows.Forms.CheckBox
		Me.txtPeriodicalReports = New System.Windows.Forms.TextBox
		Me.chkCollate = New System.Windows.Forms.CheckBox
		Me.cmdRender = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.txtPostageStatement = New System.Windows.Forms.TextBox
		Me.txtQualificationReport = New System.Windows.Forms.TextBox
		Me.txtStatementofMailing = New System.Windows.Forms.TextBox
		Me.txtValidationReport = New System.Windows.Forms.TextBox
		Me.txtCassReport = New System.Windows.Forms.TextBox
		Me.lblPeriodicals = New System.Windows.Forms.Label
		Me.lblPostage = New System.Windows.Forms.Label
		Me.lblQualification = New System.Windows.Forms.Label
		Me.lblStatement = New System.Windows.Forms.Label
		Me.lblValidation = New System.Windows.Forms.Label
		Me.lblCass = New System.Windows.Forms.Label
		Me.txtManifestReport = New System.Windows.Forms.TextBox
		Me.lblManifestReport = New System.Windows.Forms.Label
		Me.txtDropShipReport = New System.Windows.Forms.TextBox
		Me.lblDropShipReport = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'chkIncludeProduction
		'
		Me.chkIncludeProduction.BackColor = System.Drawing.Color.White
		Me.chkIncludeProduction.Checked = True
		Me.chkIncludeProduction.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkIncludeProduction.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIncludeProduction.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkIncludeProduction.Location = New System.Drawing.Point(52, 129)
		Me.chkIncludeProduction.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkIncludeProduction.Name = "chkIncludeProduction"
		Me.chkIncludeProduction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIncludeProduction.Size = New System.Drawing.Size(269, 21)
		Me.chkIncludeProduction.TabIndex = 15
		Me.chkIncludeProduction.Text = "Include Production Report"
		Me.ToolTip1.SetToolTip(Me.chkIncludeProduction, "The manifest report mimics the qualification report but in numerical order and wi" & _
				"th relevant information.")
		Me.chkIncludeProduction.UseVisualStyleBackColor = False
		'
		'txtPeriodicalReports
		'
		Me.txtPeriodicalReports.AcceptsReturn = True
		Me.txtPeriodicalReports.BackColor = System.Drawing.SystemColors.Window
		Me.txtPeriodicalReports.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPeriodicalReports.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPeriodicalReports.Location = New System.Drawing.Point(9, 196)
		Me.txtPeriodicalReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPeriodicalReports.MaxLength = 0
		Me.txtPeriodicalReports.Name = "txtPeriodicalReports"
		Me.txtPeriodicalReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPeriodicalReports.Size = New System.Drawing.Size(28, 23)
		Me.txtPeriodicalReports.TabIndex = 13
		Me.txtPeriodicalReports.Text = "0"
		'
		'chkCollate
		'
		Me.chkCollate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.chkCollate.BackColor = System.Drawing.Color.White
		Me.chkCollate.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCollate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCollate.Location = New System.Drawing.Point(9, 298)
		Me.chkCollate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkCollate.Name = "chkCollate"
		Me.chkCollate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCollate.Size = New System.Drawing.Size(122, 21)
		Me.chkCollate.TabIndex = 10
		Me.chkCollate.Text = "Collate Reports"
		Me.chkCollate.UseVisualStyleBackColor = False
		'
		'cmdRender
		'
		Me.cmdRender.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdRender.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRender.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRender.ForeColor = System.Drawing.Color.White
		Me.cmdRender.Location = New System.Drawing.Point(68, 325)
		Me.cmdRender.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdRender.Name = "cmdRender"
		Me.cmdRender.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRender.Size = New System.Drawing.Size(156, 31)
		Me.cmdRender.TabIndex = 11
		Me.cmdRender.Text = "Generate Reports"
		Me.cmdRender.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(232, 325)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 12
		Me.cmdCancel.Text = "Close"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'txtPostageStatement
		'
		Me.txtPostageStatement.AcceptsReturn = True
		Me.txtPostageStatement.BackColor = System.Drawing.SystemColors.Window
		Me.txtPostageStatement.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPostageStatement.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPostageStatement.Location = New System.Drawing.Point(9, 72)
		Me.txtPostageStatement.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPostageStatement.MaxLength = 0
		Me.txtPostageStatement.Name = "txtPostageStatement"
		Me.txtPostageStatement.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPostageStatement.Size = New System.Drawing.Size(28, 23)
		Me.txtPostageStatement.TabIndex = 7
		Me.txtPostageStatement.Text = "1"
		'
		'txtQualificationReport
		'
		Me.txtQualificationReport.AcceptsReturn = True
		Me.txtQualificationReport.BackColor = System.Drawing.SystemColors.Window
		Me.txtQualificationReport.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtQualificationReport.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtQualificationReport.Location = New System.Drawing.Point(9, 103)
		Me.txtQualificationReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtQualificationReport.MaxLength = 0
		Me.txtQualificationReport.Name = "txtQualificationReport"
		Me.txtQualificationReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtQualificationReport.Size = New System.Drawing.Size(28, 23)
		Me.txtQualificationReport.TabIndex = 8
		Me.txtQualificationReport.Text = "1"
		'
		'txtStatementofMailing
		'
		Me.txtStatementofMailing.AcceptsReturn = True
		Me.txtStatementofMailing.BackColor = System.Drawing.SystemColors.Window
		Me.txtStatementofMailing.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtStatementofMailing.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtStatementofMailing.Location = New System.Drawing.Point(9, 165)
		Me.txtStatementofMailing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtStatementofMailing.MaxLength = 0
		Me.txtStatementofMailing.Name = "txtStatementofMailing"
		Me.txtStatementofMailing.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtStatementofMailing.Size = New System.Drawing.Size(28, 23)
		Me.txtStatementofMailing.TabIndex = 9
		Me.txtStatementofMailing.Text = "0"
		'
		'txtValidationReport
		'
		Me.txtValidationReport.AcceptsReturn = True
		Me.txtValidationReport.BackColor = System.Drawing.SystemColors.Window
		Me.txtValidationReport.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtValidationReport.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtValidationReport.Location = New System.Drawing.Point(9, 41)
		Me.txtValidationReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtValidationReport.MaxLength = 0
		Me.txtValidationReport.Name = "txtValidationReport"
		Me.txtValidationReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtValidationReport.Size = New System.Drawing.Size(28, 23)
		Me.txtValidationReport.TabIndex = 6
		Me.txtValidationReport.Text = "0"
		'
		'txtCassReport
		'
		Me.txtCassReport.AcceptsReturn = True
		Me.txtCassReport.BackColor = System.Drawing.SystemColors.Window
		Me.txtCassReport.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCassReport.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCassReport.Location = New System.Drawing.Point(9, 10)
		Me.txtCassReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCassReport.MaxLength = 0
		Me.txtCassReport.Name = "txtCassReport"
		Me.txtCassReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCassReport.Size = New System.Drawing.Size(28, 23)
		Me.txtCassReport.TabIndex = 5
		Me.txtCassReport.Text = "1"
		'
		'lblPeriodicals
		'
		Me.lblPeriodicals.BackColor = System.Drawing.Color.White
		Me.lblPeriodicals.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPeriodicals.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPeriodicals.Location = New System.Drawing.Point(48, 197)
		Me.lblPeriodicals.Name = "lblPeriodicals"
		Me.lblPeriodicals.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPeriodicals.Size = New System.Drawing.Size(269, 21)
		Me.lblPeriodicals.TabIndex = 14
		Me.lblPeriodicals.Text = "Outside County Bundle/Container Report"
		'
		'lblPostage
		'
		Me.lblPostage.BackColor = System.Drawing.Color.White
		Me.lblPostage.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPostage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPostage.Location = New System.Drawing.Point(48, 73)
		Me.lblPostage.Name = "lblPostage"
		Me.lblPostage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPostage.Size = New System.Drawing.Size(269, 21)
		Me.lblPostage.TabIndex = 4
		Me.lblPostage.Text = "Postage Statement / Fax"
		'
		'lblQualification
		'
		Me.lblQualification.BackColor = System.Drawing.Color.White
		Me.lblQualification.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblQualification.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblQualification.Location = New System.Drawing.Point(48, 104)
		Me.lblQualification.Name = "lblQualification"
		Me.lblQualification.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblQualification.Size = New System.Drawing.Size(269, 21)
		Me.lblQualification.TabIndex = 3
		Me.lblQualification.Text = "Qualification Report"
		'
		'lblStatement
		'
		Me.lblStatement.BackColor = System.Drawing.Color.White
		Me.lblStatement.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStatement.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStatement.Location = New System.Drawing.Point(48, 166)
		Me.lblStatement.Name = "lblStatement"
		Me.lblStatement.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStatement.Size = New System.Drawing.Size(269, 21)
		Me.lblStatement.TabIndex = 2
		Me.lblStatement.Text = "Parameter Report"
		'
		'lblValidation
		'
		Me.lblValidation.BackColor = System.Drawing.Color.White
		Me.lblValidation.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblValidation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblValidation.Location = New System.Drawing.Point(48, 42)
		Me.lblValidation.Name = "lblValidation"
		Me.lblValidation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblValidation.Size = New System.Drawing.Size(269, 21)
		Me.lblValidation.TabIndex = 1
		Me.lblValidation.Text = "Validation Report"
		'
		'lblCass
		'
		Me.lblCass.BackColor = System.Drawing.Color.White
		Me.lblCass.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCass.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCass.Location = New System.Drawing.Point(48, 11)
		Me.lblCass.Name = "lblCass"
		Me.lblCass.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCass.Size = New System.Drawing.Size(269, 21)
		Me.lblCass.TabIndex = 0
		Me.lblCass.Text = "CASS Report (3553)"
		'
		'txtManifestReport
		'
		Me.txtManifestReport.AcceptsReturn = True
		Me.txtManifestReport.BackColor = System.Drawing.SystemColors.Window
		Me.txtManifestReport.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtManifestReport.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtManifestReport.Location = New System.Drawing.Point(9, 227)
		Me.txtManifestReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtManifestReport.MaxLength = 0
		Me.txtManifestReport.Name = "txtManifestReport"
		Me.txtManifestReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtManifestReport.Size = New System.Drawing.Size(28, 23)
		Me.txtManifestReport.TabIndex = 16
		Me.txtManifestReport.Text = "0"
		'
		'lblManifestReport
		'
		Me.lblManifestReport.BackColor = System.Drawing.Color.White
		Me.lblManifestReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblManifestReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblManifestReport.Location = New System.Drawing.Point(48, 228)
		Me.lblManifestReport.Name = "lblManifestReport"
		Me.lblManifestReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblManifestReport.Size = New System.Drawing.Size(269, 21)
		Me.lblManifestReport.TabIndex = 17
		Me.lblManifestReport.Text = "Variable Piece Manifest"
		'
		'txtDropShipReport
		'
		Me.txtDropShipReport.AcceptsReturn = True
		Me.txtDropShipReport.BackColor = System.Drawing.SystemColors.Window
		Me.txtDropShipReport.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDropShipReport.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDropShipReport.Location = New System.Drawing.Point(9, 258)
		Me.txtDropShipReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtDropShipReport.MaxLength = 0
		Me.txtDropShipReport.Name = "txtDropShipReport"
		Me.txtDropShipReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDropShipReport.Size = New System.Drawing.Size(28, 23)
		Me.txtDropShipReport.TabIndex = 18
		Me.txtDropShipReport.Text = "0"
		'
		'lblDropShipReport
		'
		Me.lblDropShipReport.BackColor = System.Drawing.Color.White
		Me.lblDropShipReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDropShipReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDropShipReport.Location = New System.Drawing.Point(48, 259)
		Me.lblDropShipReport.Name = "lblDropShipReport"
		Me.lblDropShipReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDropShipReport.Size = New System.Drawing.Size(269, 21)
		Me.lblDropShipReport.TabIndex = 19
		Me.lblDropShipReport.Text = "Drop Shipment Report"
		'
		'FormUSAfterSort
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(330, 365)
		Me.Controls.Add(Me.txtDropShipReport)
		Me.Controls.Add(Me.lblDropShipReport)
		Me.Controls.Add(Me.txtManifestReport)
		Me.Controls.Add(Me.lblManifestReport)
		Me.Controls.Add(Me.chkIncludeProduction)
		Me.Controls.Add(Me.txtPeriodicalReports)
		Me.Controls.Add(Me.chkCollate)
		Me.Controls.Add(Me.cmdRender)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.txtPostageStatement)
		Me.Controls.Add(Me.txtQualificationReport)
		Me.Controls.Add(Me.txtStatementofMailing)
		Me.Controls.Add(Me.txtValidationReport)
		Me.Controls.Add(Me.txtCassReport)
		Me.Controls.Add(Me.lblPeriodicals)
		Me.Controls.Add(Me.lblPostage)
		Me.Controls.Add(Me.lblQualification)
		Me.Controls.Add(Me.lblStatement)
		Me.Controls.Add(Me.lblValidation)
		Me.Controls.Add(Me.lblCass)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormUSAfterSort"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "US Report Printing"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents txtManifestReport As System.Windows.Forms.TextBox
	Public WithEvents lblManifestReport As System.Windows.Forms.Label
	Public WithEvents txtDropShipReport As System.Windows.Forms.TextBox
	Public WithEvents lblDropShipReport As System.Windows.Forms.Label
#End Region 
End Class
