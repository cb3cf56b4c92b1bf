<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCorrectionValidation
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
	Public WithEvents cmbReportTemplate As System.Windows.Forms.ComboBox
	Public WithEvents cmdReportTemplateManage As System.Windows.Forms.Button
	Public WithEvents txtReportsPrefix As System.Windows.Forms.TextBox
	Public WithEvents lblReportsPrefixOptional As System.Windows.Forms.Label
	Public WithEvents lblReportsPrefix As System.Windows.Forms.Label
	Public WithEvents lblReportSummary As System.Windows.Forms.Label
	Public WithEvents fraAllReports As System.Windows.Forms.GroupBox
	Public WithEvents fraReports As System.Windows.Forms.Panel
	Public WithEvents OptSelAuto As System.Windows.Forms.RadioButton
	Public WithEvents optAllF As System.Windows.Forms.RadioButton
	Public WithEvents OptSelProvince As System.Windows.Forms.RadioButton
	Public WithEvents optALLE As System.Windows.Forms.RadioButton
	Public WithEvents optSelInd As System.Windows.Forms.RadioButton
	Public WithEvents txtEnglish As System.Windows.Forms.TextBox
	Public WithEvents txtFrench As System.Windows.Forms.TextBox
	Public WithEvents cmbFields As System.Windows.Forms.ComboBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents frameLangInd As System.Windows.Forms.Panel
	Public WithEvents fraLangOptions As System.Windows.Forms.Panel
	Public WithEvents _optUpperLower_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optUpperLower_1 As System.Windows.Forms.RadioButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents optShortenAddress_NO As System.Windows.Forms.RadioButton
	Public WithEvents optShortenAddress_YES As System.Windows.Forms.RadioButton
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents _optPreferTwoLine_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optPreferTwoLine_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optPreferTwoLine_1 As System.Windows.Forms.RadioButton
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents fraAdditionalFormatOptions As System.Windows.Forms.Panel
	Public WithEvents chkMixedCaseStreetComponents As System.Windows.Forms.CheckBox
	Public WithEvents cmbShortenCityName As System.Windows.Forms.ComboBox
	Public WithEvents chkUseAccents As System.Windows.Forms.CheckBox
	Public WithEvents chkMachineable As System.Windows.Forms.CheckBox
	Public WithEvents chkUpdateLVR As System.Windows.Forms.CheckBox
	Public WithEvents chkUpdateValids As System.Windows.Forms.CheckBox
	Public WithEvents chkSpacePC As System.Windows.Forms.CheckBox
	Public WithEvents chkWesternStyle As System.Windows.Forms.CheckBox
	Public WithEvents chkMinSERPRural As System.Windows.Forms.CheckBox
	Public WithEvents fraFormatOptions As System.Windows.Forms.Panel
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	Public WithEvents optLanguage As System.Windows.Forms.RadioButton
	Public WithEvents optPreferTwoLine As System.Windows.Forms.RadioButton
	Public WithEvents optShortenAddress As System.Windows.Forms.RadioButton
	Public WithEvents optUpperLower As System.Windows.Forms.RadioButton
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraReports = New System.Windows.Forms.Panel()
        Me.grpAdditionalOptions = New System.Windows.Forms.GroupBox()
        Me.chkClusterCorrection = New System.Windows.Forms.CheckBox()
        Me.fraAllReports = New System.Windows.Forms.GroupBox()
        Me.cmbReportTemplate = New System.Windows.Forms.ComboBox()
        Me.cmdReportTemplateManage = New System.Windows.Forms.Button()
        Me.txtReportsPrefix = New System.Windows.Forms.TextBox()
        Me.lblReportsPrefixOptional = New System.Windows.Forms.Label()
        Me.lblReportsPrefix = New System.Windows.Forms.Label()
        Me.lblReportSummary = New System.Windows.Forms.Label()
        Me.fraLangOptions = New System.Windows.Forms.Panel()
        Me.OptSelAuto = New System.Windows.Forms.RadioButton()
        Me.optAllF = New System.Windows.Forms.RadioButton()
        Me.OptSelProvince = New System.Windows.Forms.RadioButton()
        Me.optALLE = New System.Windows.Forms.RadioButton()
        Me.optSelInd = New System.Windows.Forms.RadioButton()
        Me.frameLangInd = New System.Windows.Forms.Panel()
        Me.txtEnglish = New System.Windows.Forms.TextBox()
        Me.txtFrench = New System.Windows.Forms.TextBox()
        Me.cmbFields = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.fraAdditionalFormatOptions = New System.Windows.Forms.Panel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._optUpperLower_0 = New System.Windows.Forms.RadioButton()
        Me._optUpperLower_1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.optShortenAddress_NO = New System.Windows.Forms.RadioButton()
        Me.optShortenAddress_YES = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._optPreferTwoLine_2 = New System.Windows.Forms.RadioButton()
        Me._optPreferTwoLine_0 = New System.Windows.Forms.RadioButton()
        Me._optPreferTwoLine_1 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.fraFormatOptions = New System.Windows.Forms.Panel()
        Me.chkMixedCaseStreetComponents = New System.Windows.Forms.CheckBox()
        Me.cmbShortenCityName = New System.Windows.Forms.ComboBox()
        Me.chkUseAccents = New System.Windows.Forms.CheckBox()
        Me.chkMachineable = New System.Windows.Forms.CheckBox()
        Me.chkUpdateLVR = New System.Windows.Forms.CheckBox()
        Me.chkUpdateValids = New System.Windows.Forms.CheckBox()
        Me.chkSpacePC = New System.Windows.Forms.CheckBox()
        Me.chkWesternStyle = New System.Windows.Forms.CheckBox()
        Me.chkMinSERPRural = New System.Windows.Forms.CheckBox()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.optLanguage = New System.Windows.Forms.RadioButton()
        Me.optPreferTwoLine = New System.Windows.Forms.RadioButton()
        Me.optShortenAddress = New System.Windows.Forms.RadioButton()
        Me.optUpperLower = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkStandardizeCity = New System.Windows.Forms.CheckBox()
        Me.fraReports.SuspendLayout()
        Me.grpAdditionalOptions.SuspendLayout()
        Me.fraAllReports.SuspendLayout()
        Me.fraLangOptions.SuspendLayout()
        Me.frameLangInd.SuspendLayout()
        Me.fraAdditionalFormatOptions.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.fraFormatOptions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraReports
        '
        Me.fraReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraReports.Controls.Add(Me.grpAdditionalOptions)
        Me.fraReports.Controls.Add(Me.fraAllReports)
        Me.fraReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraReports.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraReports.Location = New System.Drawing.Point(775, 394)
        Me.fraReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraReports.Name = "fraReports"
        Me.fraReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraReports.Size = New System.Drawing.Size(350, 329)
        Me.fraReports.TabIndex = 37
        '
        'grpAdditionalOptions
        '
        Me.grpAdditionalOptions.Controls.Add(Me.chkClusterCorrection)
        Me.grpAdditionalOptions.Location = New System.Drawing.Point(3, 193)
        Me.grpAdditionalOptions.Name = "grpAdditionalOptions"
        Me.grpAdditionalOptions.Size = New System.Drawing.Size(328, 53)
        Me.grpAdditionalOptions.TabIndex = 39
        Me.grpAdditionalOptions.TabStop = False
        Me.grpAdditionalOptions.Text = "Additional Options"
        '
        'chkClusterCorrection
        '
        Me.chkClusterCorrection.AutoSize = True
        Me.chkClusterCorrection.Location = New System.Drawing.Point(9, 22)
        Me.chkClusterCorrection.Name = "chkClusterCorrection"
        Me.chkClusterCorrection.Size = New System.Drawing.Size(154, 20)
        Me.chkClusterCorrection.TabIndex = 34
        Me.chkClusterCorrection.Text = "Use Correction Cluster"
        Me.chkClusterCorrection.UseVisualStyleBackColor = True
        '
        'fraAllReports
        '
        Me.fraAllReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraAllReports.Controls.Add(Me.cmbReportTemplate)
        Me.fraAllReports.Controls.Add(Me.cmdReportTemplateManage)
        Me.fraAllReports.Controls.Add(Me.txtReportsPrefix)
        Me.fraAllReports.Controls.Add(Me.lblReportsPrefixOptional)
        Me.fraAllReports.Controls.Add(Me.lblReportsPrefix)
        Me.fraAllReports.Controls.Add(Me.lblReportSummary)
        Me.fraAllReports.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAllReports.Location = New System.Drawing.Point(3, 30)
        Me.fraAllReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraAllReports.Name = "fraAllReports"
        Me.fraAllReports.Padding = New System.Windows.Forms.Padding(0)
        Me.fraAllReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAllReports.Size = New System.Drawing.Size(328, 142)
        Me.fraAllReports.TabIndex = 38
        Me.fraAllReports.TabStop = False
        Me.fraAllReports.Text = "Reports"
        '
        'cmbReportTemplate
        '
        Me.cmbReportTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.cmbReportTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbReportTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbReportTemplate.Location = New System.Drawing.Point(9, 20)
        Me.cmbReportTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbReportTemplate.Name = "cmbReportTemplate"
        Me.cmbReportTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbReportTemplate.Size = New System.Drawing.Size(215, 24)
        Me.cmbReportTemplate.TabIndex = 41
        Me.cmbReportTemplate.Tag = "excludefromtemplate"
        Me.cmbReportTemplate.Text = "cmbReportTemplate"
        '
        'cmdReportTemplateManage
        '
        Me.cmdReportTemplateManage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdReportTemplateManage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReportTemplateManage.ForeColor = System.Drawing.Color.White
        Me.cmdReportTemplateManage.Location = New System.Drawing.Point(233, 20)
        Me.cmdReportTemplateManage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdReportTemplateManage.Name = "cmdReportTemplateManage"
        Me.cmdReportTemplateManage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReportTemplateManage.Size = New System.Drawing.Size(85, 31)
        Me.cmdReportTemplateManage.TabIndex = 40
        Me.cmdReportTemplateManage.Text = "Options"
        Me.cmdReportTemplateManage.UseVisualStyleBackColor = False
        '
        'txtReportsPrefix
        '
        Me.txtReportsPrefix.AcceptsReturn = True
        Me.txtReportsPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtReportsPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtReportsPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtReportsPrefix.Location = New System.Drawing.Point(121, 98)
        Me.txtReportsPrefix.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtReportsPrefix.MaxLength = 0
        Me.txtReportsPrefix.Name = "txtReportsPrefix"
        Me.txtReportsPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtReportsPrefix.Size = New System.Drawing.Size(103, 23)
        Me.txtReportsPrefix.TabIndex = 39
        Me.txtReportsPrefix.Tag = "excludefromtemplate"
        '
        'lblReportsPrefixOptional
        '
        Me.lblReportsPrefixOptional.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblReportsPrefixOptional.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportsPrefixOptional.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReportsPrefixOptional.Location = New System.Drawing.Point(227, 99)
        Me.lblReportsPrefixOptional.Name = "lblReportsPrefixOptional"
        Me.lblReportsPrefixOptional.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportsPrefixOptional.Size = New System.Drawing.Size(91, 21)
        Me.lblReportsPrefixOptional.TabIndex = 44
        Me.lblReportsPrefixOptional.Text = "(optional)"
        '
        'lblReportsPrefix
        '
        Me.lblReportsPrefix.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblReportsPrefix.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportsPrefix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReportsPrefix.Location = New System.Drawing.Point(9, 91)
        Me.lblReportsPrefix.Name = "lblReportsPrefix"
        Me.lblReportsPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportsPrefix.Size = New System.Drawing.Size(106, 37)
        Me.lblReportsPrefix.TabIndex = 43
        Me.lblReportsPrefix.Text = "Prefix files with"
        Me.lblReportsPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReportSummary
        '
        Me.lblReportSummary.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblReportSummary.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportSummary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReportSummary.Location = New System.Drawing.Point(9, 49)
        Me.lblReportSummary.Name = "lblReportSummary"
        Me.lblReportSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportSummary.Size = New System.Drawing.Size(315, 33)
        Me.lblReportSummary.TabIndex = 42
        '
        'fraLangOptions
        '
        Me.fraLangOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraLangOptions.Controls.Add(Me.OptSelAuto)
        Me.fraLangOptions.Controls.Add(Me.optAllF)
        Me.fraLangOptions.Controls.Add(Me.OptSelProvince)
        Me.fraLangOptions.Controls.Add(Me.optALLE)
        Me.fraLangOptions.Controls.Add(Me.optSelInd)
        Me.fraLangOptions.Controls.Add(Me.frameLangInd)
        Me.fraLangOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraLangOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLangOptions.Location = New System.Drawing.Point(411, 394)
        Me.fraLangOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraLangOptions.Name = "fraLangOptions"
        Me.fraLangOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLangOptions.Size = New System.Drawing.Size(350, 329)
        Me.fraLangOptions.TabIndex = 6
        '
        'OptSelAuto
        '
        Me.OptSelAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.OptSelAuto.Checked = True
        Me.OptSelAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptSelAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptSelAuto.Location = New System.Drawing.Point(28, 30)
        Me.OptSelAuto.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OptSelAuto.Name = "OptSelAuto"
        Me.OptSelAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptSelAuto.Size = New System.Drawing.Size(290, 41)
        Me.OptSelAuto.TabIndex = 17
        Me.OptSelAuto.TabStop = True
        Me.OptSelAuto.Text = "&Automatically determine the language of an address and convert"
        Me.OptSelAuto.UseVisualStyleBackColor = False
        '
        'optAllF
        '
        Me.optAllF.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optAllF.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAllF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAllF.Location = New System.Drawing.Point(28, 112)
        Me.optAllF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAllF.Name = "optAllF"
        Me.optAllF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAllF.Size = New System.Drawing.Size(290, 41)
        Me.optAllF.TabIndex = 16
        Me.optAllF.TabStop = True
        Me.optAllF.Text = "Convert all addresses to &French"
        Me.optAllF.UseVisualStyleBackColor = False
        '
        'OptSelProvince
        '
        Me.OptSelProvince.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.OptSelProvince.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptSelProvince.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptSelProvince.Location = New System.Drawing.Point(28, 153)
        Me.OptSelProvince.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OptSelProvince.Name = "OptSelProvince"
        Me.OptSelProvince.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptSelProvince.Size = New System.Drawing.Size(290, 41)
        Me.OptSelProvince.TabIndex = 15
        Me.OptSelProvince.TabStop = True
        Me.OptSelProvince.Text = "Make all &Quebec addresses French, all others English"
        Me.OptSelProvince.UseVisualStyleBackColor = False
        '
        'optALLE
        '
        Me.optALLE.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optALLE.Cursor = System.Windows.Forms.Cursors.Default
        Me.optALLE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optALLE.Location = New System.Drawing.Point(28, 71)
        Me.optALLE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optALLE.Name = "optALLE"
        Me.optALLE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optALLE.Size = New System.Drawing.Size(290, 41)
        Me.optALLE.TabIndex = 14
        Me.optALLE.TabStop = True
        Me.optALLE.Text = "Convert all addresses to &English"
        Me.optALLE.UseVisualStyleBackColor = False
        '
        'optSelInd
        '
        Me.optSelInd.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optSelInd.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSelInd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelInd.Location = New System.Drawing.Point(28, 194)
        Me.optSelInd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSelInd.Name = "optSelInd"
        Me.optSelInd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSelInd.Size = New System.Drawing.Size(290, 41)
        Me.optSelInd.TabIndex = 13
        Me.optSelInd.TabStop = True
        Me.optSelInd.Text = "By a &Language Indicator field"
        Me.optSelInd.UseVisualStyleBackColor = False
        '
        'frameLangInd
        '
        Me.frameLangInd.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frameLangInd.Controls.Add(Me.txtEnglish)
        Me.frameLangInd.Controls.Add(Me.txtFrench)
        Me.frameLangInd.Controls.Add(Me.cmbFields)
        Me.frameLangInd.Controls.Add(Me.Label5)
        Me.frameLangInd.Controls.Add(Me.Label6)
        Me.frameLangInd.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameLangInd.Enabled = False
        Me.frameLangInd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameLangInd.Location = New System.Drawing.Point(61, 235)
        Me.frameLangInd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameLangInd.Name = "frameLangInd"
        Me.frameLangInd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameLangInd.Size = New System.Drawing.Size(237, 90)
        Me.frameLangInd.TabIndex = 7
        Me.frameLangInd.Text = "Frame4"
        '
        'txtEnglish
        '
        Me.txtEnglish.AcceptsReturn = True
        Me.txtEnglish.BackColor = System.Drawing.SystemColors.Window
        Me.txtEnglish.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEnglish.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEnglish.Location = New System.Drawing.Point(59, 32)
        Me.txtEnglish.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEnglish.MaxLength = 0
        Me.txtEnglish.Name = "txtEnglish"
        Me.txtEnglish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEnglish.Size = New System.Drawing.Size(131, 23)
        Me.txtEnglish.TabIndex = 10
        Me.txtEnglish.Text = "E"
        '
        'txtFrench
        '
        Me.txtFrench.AcceptsReturn = True
        Me.txtFrench.BackColor = System.Drawing.SystemColors.Window
        Me.txtFrench.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFrench.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFrench.Location = New System.Drawing.Point(59, 61)
        Me.txtFrench.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFrench.MaxLength = 0
        Me.txtFrench.Name = "txtFrench"
        Me.txtFrench.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFrench.Size = New System.Drawing.Size(131, 23)
        Me.txtFrench.TabIndex = 9
        Me.txtFrench.Text = "F"
        '
        'cmbFields
        '
        Me.cmbFields.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFields.Location = New System.Drawing.Point(3, 4)
        Me.cmbFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbFields.Name = "cmbFields"
        Me.cmbFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFields.Size = New System.Drawing.Size(196, 24)
        Me.cmbFields.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(3, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(48, 21)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "English"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(3, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(48, 21)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "French"
        '
        'fraAdditionalFormatOptions
        '
        Me.fraAdditionalFormatOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraAdditionalFormatOptions.Controls.Add(Me.Frame1)
        Me.fraAdditionalFormatOptions.Controls.Add(Me.Frame2)
        Me.fraAdditionalFormatOptions.Controls.Add(Me.Frame3)
        Me.fraAdditionalFormatOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraAdditionalFormatOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAdditionalFormatOptions.Location = New System.Drawing.Point(775, 39)
        Me.fraAdditionalFormatOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraAdditionalFormatOptions.Name = "fraAdditionalFormatOptions"
        Me.fraAdditionalFormatOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraAdditionalFormatOptions.Size = New System.Drawing.Size(350, 329)
        Me.fraAdditionalFormatOptions.TabIndex = 5
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame1.Controls.Add(Me._optUpperLower_0)
        Me.Frame1.Controls.Add(Me._optUpperLower_1)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(19, 0)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(309, 90)
        Me.Frame1.TabIndex = 26
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Casing"
        '
        '_optUpperLower_0
        '
        Me._optUpperLower_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._optUpperLower_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optUpperLower_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optUpperLower_0.Location = New System.Drawing.Point(9, 20)
        Me._optUpperLower_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optUpperLower_0.Name = "_optUpperLower_0"
        Me._optUpperLower_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optUpperLower_0.Size = New System.Drawing.Size(281, 21)
        Me._optUpperLower_0.TabIndex = 28
        Me._optUpperLower_0.TabStop = True
        Me._optUpperLower_0.Text = "&Upper/Lower Case        i.e. 123 Flagship Road"
        Me._optUpperLower_0.UseVisualStyleBackColor = False
        '
        '_optUpperLower_1
        '
        Me._optUpperLower_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._optUpperLower_1.Checked = True
        Me._optUpperLower_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optUpperLower_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optUpperLower_1.Location = New System.Drawing.Point(9, 59)
        Me._optUpperLower_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optUpperLower_1.Name = "_optUpperLower_1"
        Me._optUpperLower_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optUpperLower_1.Size = New System.Drawing.Size(290, 21)
        Me._optUpperLower_1.TabIndex = 27
        Me._optUpperLower_1.TabStop = True
        Me._optUpperLower_1.Text = "All U&pper Case           i.e. 123 FLAGSHIP ROAD"
        Me._optUpperLower_1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(140, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(29, 21)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "OR"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame2.Controls.Add(Me.optShortenAddress_NO)
        Me.Frame2.Controls.Add(Me.optShortenAddress_YES)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(19, 98)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(309, 92)
        Me.Frame2.TabIndex = 22
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Shorten"
        '
        'optShortenAddress_NO
        '
        Me.optShortenAddress_NO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optShortenAddress_NO.Cursor = System.Windows.Forms.Cursors.Default
        Me.optShortenAddress_NO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShortenAddress_NO.Location = New System.Drawing.Point(9, 60)
        Me.optShortenAddress_NO.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optShortenAddress_NO.Name = "optShortenAddress_NO"
        Me.optShortenAddress_NO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optShortenAddress_NO.Size = New System.Drawing.Size(290, 21)
        Me.optShortenAddress_NO.TabIndex = 24
        Me.optShortenAddress_NO.TabStop = True
        Me.optShortenAddress_NO.Text = "Fu&ll Street Type        i.e. St. -> Street"
        Me.optShortenAddress_NO.UseVisualStyleBackColor = False
        '
        'optShortenAddress_YES
        '
        Me.optShortenAddress_YES.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optShortenAddress_YES.Checked = True
        Me.optShortenAddress_YES.Cursor = System.Windows.Forms.Cursors.Default
        Me.optShortenAddress_YES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShortenAddress_YES.Location = New System.Drawing.Point(9, 20)
        Me.optShortenAddress_YES.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optShortenAddress_YES.Name = "optShortenAddress_YES"
        Me.optShortenAddress_YES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optShortenAddress_YES.Size = New System.Drawing.Size(290, 21)
        Me.optShortenAddress_YES.TabIndex = 23
        Me.optShortenAddress_YES.TabStop = True
        Me.optShortenAddress_YES.Text = "Sho&rten Address       i.e Street -> St."
        Me.optShortenAddress_YES.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(140, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(29, 21)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "OR"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame3.Controls.Add(Me._optPreferTwoLine_2)
        Me.Frame3.Controls.Add(Me._optPreferTwoLine_0)
        Me.Frame3.Controls.Add(Me._optPreferTwoLine_1)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(19, 198)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(309, 127)
        Me.Frame3.TabIndex = 18
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Number of Lines"
        '
        '_optPreferTwoLine_2
        '
        Me._optPreferTwoLine_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._optPreferTwoLine_2.Checked = True
        Me._optPreferTwoLine_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPreferTwoLine_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPreferTwoLine_2.Location = New System.Drawing.Point(9, 102)
        Me._optPreferTwoLine_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optPreferTwoLine_2.Name = "_optPreferTwoLine_2"
        Me._optPreferTwoLine_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPreferTwoLine_2.Size = New System.Drawing.Size(290, 21)
        Me._optPreferTwoLine_2.TabIndex = 46
        Me._optPreferTwoLine_2.TabStop = True
        Me._optPreferTwoLine_2.Text = "&No Preference"
        Me._optPreferTwoLine_2.UseVisualStyleBackColor = False
        '
        '_optPreferTwoLine_0
        '
        Me._optPreferTwoLine_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._optPreferTwoLine_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPreferTwoLine_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPreferTwoLine_0.Location = New System.Drawing.Point(9, 20)
        Me._optPreferTwoLine_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optPreferTwoLine_0.Name = "_optPreferTwoLine_0"
        Me._optPreferTwoLine_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPreferTwoLine_0.Size = New System.Drawing.Size(290, 21)
        Me._optPreferTwoLine_0.TabIndex = 20
        Me._optPreferTwoLine_0.TabStop = True
        Me._optPreferTwoLine_0.Text = "Prefer &Two Line Output"
        Me._optPreferTwoLine_0.UseVisualStyleBackColor = False
        '
        '_optPreferTwoLine_1
        '
        Me._optPreferTwoLine_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._optPreferTwoLine_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPreferTwoLine_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPreferTwoLine_1.Location = New System.Drawing.Point(9, 62)
        Me._optPreferTwoLine_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optPreferTwoLine_1.Name = "_optPreferTwoLine_1"
        Me._optPreferTwoLine_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPreferTwoLine_1.Size = New System.Drawing.Size(290, 21)
        Me._optPreferTwoLine_1.TabIndex = 19
        Me._optPreferTwoLine_1.TabStop = True
        Me._optPreferTwoLine_1.Text = "Force &One Line Output"
        Me._optPreferTwoLine_1.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(84, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(29, 21)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "OR"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(84, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(29, 21)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "OR"
        '
        'fraFormatOptions
        '
        Me.fraFormatOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraFormatOptions.Controls.Add(Me.chkStandardizeCity)
        Me.fraFormatOptions.Controls.Add(Me.chkMixedCaseStreetComponents)
        Me.fraFormatOptions.Controls.Add(Me.cmbShortenCityName)
        Me.fraFormatOptions.Controls.Add(Me.chkUseAccents)
        Me.fraFormatOptions.Controls.Add(Me.chkMachineable)
        Me.fraFormatOptions.Controls.Add(Me.chkUpdateLVR)
        Me.fraFormatOptions.Controls.Add(Me.chkUpdateValids)
        Me.fraFormatOptions.Controls.Add(Me.chkSpacePC)
        Me.fraFormatOptions.Controls.Add(Me.chkWesternStyle)
        Me.fraFormatOptions.Controls.Add(Me.chkMinSERPRural)
        Me.fraFormatOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraFormatOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFormatOptions.Location = New System.Drawing.Point(411, 39)
        Me.fraFormatOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraFormatOptions.Name = "fraFormatOptions"
        Me.fraFormatOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFormatOptions.Size = New System.Drawing.Size(350, 329)
        Me.fraFormatOptions.TabIndex = 4
        '
        'chkMixedCaseStreetComponents
        '
        Me.chkMixedCaseStreetComponents.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkMixedCaseStreetComponents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMixedCaseStreetComponents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMixedCaseStreetComponents.Location = New System.Drawing.Point(20, 230)
        Me.chkMixedCaseStreetComponents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMixedCaseStreetComponents.Name = "chkMixedCaseStreetComponents"
        Me.chkMixedCaseStreetComponents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMixedCaseStreetComponents.Size = New System.Drawing.Size(314, 17)
        Me.chkMixedCaseStreetComponents.TabIndex = 48
        Me.chkMixedCaseStreetComponents.Text = "Mixed case address components"
        Me.chkMixedCaseStreetComponents.UseVisualStyleBackColor = False
        '
        'cmbShortenCityName
        '
        Me.cmbShortenCityName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbShortenCityName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbShortenCityName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShortenCityName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbShortenCityName.Location = New System.Drawing.Point(20, 259)
        Me.cmbShortenCityName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbShortenCityName.Name = "cmbShortenCityName"
        Me.cmbShortenCityName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbShortenCityName.Size = New System.Drawing.Size(314, 24)
        Me.cmbShortenCityName.TabIndex = 45
        '
        'chkUseAccents
        '
        Me.chkUseAccents.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUseAccents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseAccents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseAccents.Location = New System.Drawing.Point(20, 50)
        Me.chkUseAccents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUseAccents.Name = "chkUseAccents"
        Me.chkUseAccents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseAccents.Size = New System.Drawing.Size(314, 27)
        Me.chkUseAccents.TabIndex = 36
        Me.chkUseAccents.Text = "Use &Accents - Adds accents to French names"
        Me.chkUseAccents.UseVisualStyleBackColor = False
        '
        'chkMachineable
        '
        Me.chkMachineable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkMachineable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMachineable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMachineable.Location = New System.Drawing.Point(20, 20)
        Me.chkMachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMachineable.Name = "chkMachineable"
        Me.chkMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMachineable.Size = New System.Drawing.Size(314, 17)
        Me.chkMachineable.TabIndex = 35
        Me.chkMachineable.Text = "&Machineable - Formats to Machineable standards"
        Me.chkMachineable.UseVisualStyleBackColor = False
        '
        'chkUpdateLVR
        '
        Me.chkUpdateLVR.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUpdateLVR.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdateLVR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdateLVR.Location = New System.Drawing.Point(20, 110)
        Me.chkUpdateLVR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUpdateLVR.Name = "chkUpdateLVR"
        Me.chkUpdateLVR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdateLVR.Size = New System.Drawing.Size(314, 27)
        Me.chkUpdateLVR.TabIndex = 34
        Me.chkUpdateLVR.Text = "Update &LVR - Updates Large Volume Receivers"
        Me.chkUpdateLVR.UseVisualStyleBackColor = False
        '
        'chkUpdateValids
        '
        Me.chkUpdateValids.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUpdateValids.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdateValids.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdateValids.Location = New System.Drawing.Point(20, 140)
        Me.chkUpdateValids.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUpdateValids.Name = "chkUpdateValids"
        Me.chkUpdateValids.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdateValids.Size = New System.Drawing.Size(314, 17)
        Me.chkUpdateValids.TabIndex = 33
        Me.chkUpdateValids.Text = "Update &Valids - Formats addresses deemed valid"
        Me.chkUpdateValids.UseVisualStyleBackColor = False
        '
        'chkSpacePC
        '
        Me.chkSpacePC.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSpacePC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSpacePC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSpacePC.Location = New System.Drawing.Point(20, 170)
        Me.chkSpacePC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSpacePC.Name = "chkSpacePC"
        Me.chkSpacePC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSpacePC.Size = New System.Drawing.Size(314, 17)
        Me.chkSpacePC.TabIndex = 32
        Me.chkSpacePC.Text = "Place a &Space In the Postal Code (OM)"
        Me.chkSpacePC.UseVisualStyleBackColor = False
        '
        'chkWesternStyle
        '
        Me.chkWesternStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkWesternStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWesternStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWesternStyle.Location = New System.Drawing.Point(20, 80)
        Me.chkWesternStyle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkWesternStyle.Name = "chkWesternStyle"
        Me.chkWesternStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWesternStyle.Size = New System.Drawing.Size(314, 27)
        Me.chkWesternStyle.TabIndex = 31
        Me.chkWesternStyle.Text = "&Western Style - Formats to Western Style"
        Me.chkWesternStyle.UseVisualStyleBackColor = False
        '
        'chkMinSERPRural
        '
        Me.chkMinSERPRural.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkMinSERPRural.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMinSERPRural.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMinSERPRural.Location = New System.Drawing.Point(20, 200)
        Me.chkMinSERPRural.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMinSERPRural.Name = "chkMinSERPRural"
        Me.chkMinSERPRural.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMinSERPRural.Size = New System.Drawing.Size(314, 17)
        Me.chkMinSERPRural.TabIndex = 30
        Me.chkMinSERPRural.Text = "Minimum SERP Rural Standards"
        Me.chkMinSERPRural.UseVisualStyleBackColor = False
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(83, 4)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(85, 31)
        Me.cmdBack.TabIndex = 2
        Me.cmdBack.Text = "<  &Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(176, 4)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(85, 31)
        Me.cmdNext.TabIndex = 0
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(270, 4)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lblInstructions
        '
        Me.lblInstructions.BackColor = System.Drawing.Color.White
        Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Location = New System.Drawing.Point(37, 10)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(290, 50)
        Me.lblInstructions.TabIndex = 3
        Me.lblInstructions.Text = "Select the way you want your addresses to be formatted:"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optLanguage
        '
        Me.optLanguage.Location = New System.Drawing.Point(0, 0)
        Me.optLanguage.Name = "optLanguage"
        Me.optLanguage.Size = New System.Drawing.Size(104, 24)
        Me.optLanguage.TabIndex = 0
        '
        'optPreferTwoLine
        '
        Me.optPreferTwoLine.Location = New System.Drawing.Point(0, 0)
        Me.optPreferTwoLine.Name = "optPreferTwoLine"
        Me.optPreferTwoLine.Size = New System.Drawing.Size(104, 24)
        Me.optPreferTwoLine.TabIndex = 0
        '
        'optShortenAddress
        '
        Me.optShortenAddress.Location = New System.Drawing.Point(0, 0)
        Me.optShortenAddress.Name = "optShortenAddress"
        Me.optShortenAddress.Size = New System.Drawing.Size(104, 24)
        Me.optShortenAddress.TabIndex = 0
        '
        'optUpperLower
        '
        Me.optUpperLower.Location = New System.Drawing.Point(0, 0)
        Me.optUpperLower.Name = "optUpperLower"
        Me.optUpperLower.Size = New System.Drawing.Size(104, 24)
        Me.optUpperLower.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Location = New System.Drawing.Point(0, 405)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(363, 42)
        Me.Panel1.TabIndex = 38
        '
        'chkStandardizeCity
        '
        Me.chkStandardizeCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkStandardizeCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStandardizeCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStandardizeCity.Location = New System.Drawing.Point(20, 292)
        Me.chkStandardizeCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkStandardizeCity.Name = "chkStandardizeCity"
        Me.chkStandardizeCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStandardizeCity.Size = New System.Drawing.Size(314, 25)
        Me.chkStandardizeCity.TabIndex = 49
        Me.chkStandardizeCity.Text = "Standardize City - Replace alternate city name"
        Me.chkStandardizeCity.UseVisualStyleBackColor = False
        '
        'FormCorrectionValidation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(1347, 728)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.fraReports)
        Me.Controls.Add(Me.fraLangOptions)
        Me.Controls.Add(Me.fraAdditionalFormatOptions)
        Me.Controls.Add(Me.fraFormatOptions)
        Me.Controls.Add(Me.lblInstructions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(138, 255)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCorrectionValidation"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard"
        Me.fraReports.ResumeLayout(False)
        Me.grpAdditionalOptions.ResumeLayout(False)
        Me.grpAdditionalOptions.PerformLayout()
        Me.fraAllReports.ResumeLayout(False)
        Me.fraAllReports.PerformLayout()
        Me.fraLangOptions.ResumeLayout(False)
        Me.frameLangInd.ResumeLayout(False)
        Me.frameLangInd.PerformLayout()
        Me.fraAdditionalFormatOptions.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.fraFormatOptions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpAdditionalOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkClusterCorrection As System.Windows.Forms.CheckBox
    Public WithEvents chkStandardizeCity As System.Windows.Forms.CheckBox
#End Region 
End Class
