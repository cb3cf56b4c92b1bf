<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRealGenderization2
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
	Public WithEvents chkIgnore As System.Windows.Forms.CheckBox
	Public WithEvents txtUpdateCol As System.Windows.Forms.TextBox
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdGenderize As System.Windows.Forms.Button
    Public WithEvents _txtEnglish_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtFrench_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtFrench_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtEnglish_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtFrench_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtFrench_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtEnglish_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtEnglish_0 As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FramePrefixes As System.Windows.Forms.GroupBox
	Public WithEvents optLangIndicator As System.Windows.Forms.RadioButton
    Public WithEvents optAutomatic As System.Windows.Forms.RadioButton
    Public WithEvents optFrench As System.Windows.Forms.RadioButton
    Public WithEvents optEnglish As System.Windows.Forms.RadioButton
    Public WithEvents frameLanguage As System.Windows.Forms.GroupBox
    Public WithEvents cmbColumn As System.Windows.Forms.ComboBox
    Public WithEvents genderizationStatus As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRealGenderization2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkIgnore = New System.Windows.Forms.CheckBox()
        Me.txtUpdateCol = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdGenderize = New System.Windows.Forms.Button()
        Me.FramePrefixes = New System.Windows.Forms.GroupBox()
        Me._txtEnglish_3 = New System.Windows.Forms.TextBox()
        Me._txtFrench_3 = New System.Windows.Forms.TextBox()
        Me._txtFrench_2 = New System.Windows.Forms.TextBox()
        Me._txtEnglish_2 = New System.Windows.Forms.TextBox()
        Me._txtFrench_1 = New System.Windows.Forms.TextBox()
        Me._txtFrench_0 = New System.Windows.Forms.TextBox()
        Me._txtEnglish_1 = New System.Windows.Forms.TextBox()
        Me._txtEnglish_0 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.frameLanguage = New System.Windows.Forms.GroupBox()
        Me.optLangIndicator = New System.Windows.Forms.RadioButton()
        Me.optAutomatic = New System.Windows.Forms.RadioButton()
        Me.optFrench = New System.Windows.Forms.RadioButton()
        Me.optEnglish = New System.Windows.Forms.RadioButton()
        Me.cmbColumn = New System.Windows.Forms.ComboBox()
        Me.genderizationStatus = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FramePrefixes.SuspendLayout()
        Me.frameLanguage.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkIgnore
        '
        Me.chkIgnore.BackColor = System.Drawing.Color.White
        Me.chkIgnore.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnore.Location = New System.Drawing.Point(187, 49)
        Me.chkIgnore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIgnore.Name = "chkIgnore"
        Me.chkIgnore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnore.Size = New System.Drawing.Size(197, 21)
        Me.chkIgnore.TabIndex = 28
        Me.chkIgnore.Text = "Ignore Accents"
        Me.chkIgnore.UseVisualStyleBackColor = False
        '
        'txtUpdateCol
        '
        Me.txtUpdateCol.AcceptsReturn = True
        Me.txtUpdateCol.BackColor = System.Drawing.SystemColors.Window
        Me.txtUpdateCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUpdateCol.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUpdateCol.Location = New System.Drawing.Point(187, 79)
        Me.txtUpdateCol.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUpdateCol.MaxLength = 0
        Me.txtUpdateCol.Name = "txtUpdateCol"
        Me.txtUpdateCol.ReadOnly = True
        Me.txtUpdateCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUpdateCol.Size = New System.Drawing.Size(196, 23)
        Me.txtUpdateCol.TabIndex = 19
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(224, 453)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(122, 31)
        Me.cmdClose.TabIndex = 17
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdGenderize
        '
        Me.cmdGenderize.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdGenderize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGenderize.ForeColor = System.Drawing.Color.White
        Me.cmdGenderize.Location = New System.Drawing.Point(47, 453)
        Me.cmdGenderize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdGenderize.Name = "cmdGenderize"
        Me.cmdGenderize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGenderize.Size = New System.Drawing.Size(150, 31)
        Me.cmdGenderize.TabIndex = 16
        Me.cmdGenderize.Text = "&Genderize"
        Me.cmdGenderize.UseVisualStyleBackColor = False
        '
        'FramePrefixes
        '
        Me.FramePrefixes.BackColor = System.Drawing.Color.White
        Me.FramePrefixes.Controls.Add(Me._txtEnglish_3)
        Me.FramePrefixes.Controls.Add(Me._txtFrench_3)
        Me.FramePrefixes.Controls.Add(Me._txtFrench_2)
        Me.FramePrefixes.Controls.Add(Me._txtEnglish_2)
        Me.FramePrefixes.Controls.Add(Me._txtFrench_1)
        Me.FramePrefixes.Controls.Add(Me._txtFrench_0)
        Me.FramePrefixes.Controls.Add(Me._txtEnglish_1)
        Me.FramePrefixes.Controls.Add(Me._txtEnglish_0)
        Me.FramePrefixes.Controls.Add(Me.Label9)
        Me.FramePrefixes.Controls.Add(Me.Label8)
        Me.FramePrefixes.Controls.Add(Me.Label5)
        Me.FramePrefixes.Controls.Add(Me.Label4)
        Me.FramePrefixes.Controls.Add(Me.Label3)
        Me.FramePrefixes.Controls.Add(Me.Label2)
        Me.FramePrefixes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePrefixes.Location = New System.Drawing.Point(9, 266)
        Me.FramePrefixes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FramePrefixes.Name = "FramePrefixes"
        Me.FramePrefixes.Padding = New System.Windows.Forms.Padding(0)
        Me.FramePrefixes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePrefixes.Size = New System.Drawing.Size(374, 159)
        Me.FramePrefixes.TabIndex = 7
        Me.FramePrefixes.TabStop = False
        Me.FramePrefixes.Text = "Prefixes"
        '
        '_txtEnglish_3
        '
        Me._txtEnglish_3.AcceptsReturn = True
        Me._txtEnglish_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtEnglish_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtEnglish_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtEnglish_3.Location = New System.Drawing.Point(103, 118)
        Me._txtEnglish_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtEnglish_3.MaxLength = 0
        Me._txtEnglish_3.Name = "_txtEnglish_3"
        Me._txtEnglish_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtEnglish_3.Size = New System.Drawing.Size(122, 23)
        Me._txtEnglish_3.TabIndex = 26
        '
        '_txtFrench_3
        '
        Me._txtFrench_3.AcceptsReturn = True
        Me._txtFrench_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtFrench_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFrench_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFrench_3.Location = New System.Drawing.Point(243, 118)
        Me._txtFrench_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtFrench_3.MaxLength = 0
        Me._txtFrench_3.Name = "_txtFrench_3"
        Me._txtFrench_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFrench_3.Size = New System.Drawing.Size(122, 23)
        Me._txtFrench_3.TabIndex = 25
        '
        '_txtFrench_2
        '
        Me._txtFrench_2.AcceptsReturn = True
        Me._txtFrench_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtFrench_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFrench_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFrench_2.Location = New System.Drawing.Point(243, 89)
        Me._txtFrench_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtFrench_2.MaxLength = 0
        Me._txtFrench_2.Name = "_txtFrench_2"
        Me._txtFrench_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFrench_2.Size = New System.Drawing.Size(122, 23)
        Me._txtFrench_2.TabIndex = 21
        '
        '_txtEnglish_2
        '
        Me._txtEnglish_2.AcceptsReturn = True
        Me._txtEnglish_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtEnglish_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtEnglish_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtEnglish_2.Location = New System.Drawing.Point(103, 89)
        Me._txtEnglish_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtEnglish_2.MaxLength = 0
        Me._txtEnglish_2.Name = "_txtEnglish_2"
        Me._txtEnglish_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtEnglish_2.Size = New System.Drawing.Size(122, 23)
        Me._txtEnglish_2.TabIndex = 20
        '
        '_txtFrench_1
        '
        Me._txtFrench_1.AcceptsReturn = True
        Me._txtFrench_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtFrench_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFrench_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFrench_1.Location = New System.Drawing.Point(243, 59)
        Me._txtFrench_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtFrench_1.MaxLength = 0
        Me._txtFrench_1.Name = "_txtFrench_1"
        Me._txtFrench_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFrench_1.Size = New System.Drawing.Size(122, 23)
        Me._txtFrench_1.TabIndex = 15
        Me._txtFrench_1.Text = "Mme."
        '
        '_txtFrench_0
        '
        Me._txtFrench_0.AcceptsReturn = True
        Me._txtFrench_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtFrench_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtFrench_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtFrench_0.Location = New System.Drawing.Point(243, 30)
        Me._txtFrench_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtFrench_0.MaxLength = 0
        Me._txtFrench_0.Name = "_txtFrench_0"
        Me._txtFrench_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtFrench_0.Size = New System.Drawing.Size(122, 23)
        Me._txtFrench_0.TabIndex = 14
        Me._txtFrench_0.Text = "M."
        '
        '_txtEnglish_1
        '
        Me._txtEnglish_1.AcceptsReturn = True
        Me._txtEnglish_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtEnglish_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtEnglish_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtEnglish_1.Location = New System.Drawing.Point(103, 59)
        Me._txtEnglish_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtEnglish_1.MaxLength = 0
        Me._txtEnglish_1.Name = "_txtEnglish_1"
        Me._txtEnglish_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtEnglish_1.Size = New System.Drawing.Size(122, 23)
        Me._txtEnglish_1.TabIndex = 13
        Me._txtEnglish_1.Text = "Ms."
        '
        '_txtEnglish_0
        '
        Me._txtEnglish_0.AcceptsReturn = True
        Me._txtEnglish_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtEnglish_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtEnglish_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtEnglish_0.Location = New System.Drawing.Point(103, 30)
        Me._txtEnglish_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtEnglish_0.MaxLength = 0
        Me._txtEnglish_0.Name = "_txtEnglish_0"
        Me._txtEnglish_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtEnglish_0.Size = New System.Drawing.Size(122, 23)
        Me._txtEnglish_0.TabIndex = 12
        Me._txtEnglish_0.Text = "Mr."
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(9, 118)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(76, 21)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "No Match"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(88, 21)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Androgynous"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(243, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(76, 21)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "French"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(112, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(85, 21)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "English"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(66, 21)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Feminine"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(76, 21)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Masculine"
        '
        'frameLanguage
        '
        Me.frameLanguage.BackColor = System.Drawing.Color.White
        Me.frameLanguage.Controls.Add(Me.optLangIndicator)
        Me.frameLanguage.Controls.Add(Me.optAutomatic)
        Me.frameLanguage.Controls.Add(Me.optFrench)
        Me.frameLanguage.Controls.Add(Me.optEnglish)
        Me.frameLanguage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameLanguage.Location = New System.Drawing.Point(9, 108)
        Me.frameLanguage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameLanguage.Name = "frameLanguage"
        Me.frameLanguage.Padding = New System.Windows.Forms.Padding(0)
        Me.frameLanguage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameLanguage.Size = New System.Drawing.Size(374, 149)
        Me.frameLanguage.TabIndex = 2
        Me.frameLanguage.TabStop = False
        Me.frameLanguage.Text = "Language Options"
        '
        'optLangIndicator
        '
        Me.optLangIndicator.BackColor = System.Drawing.Color.White
        Me.optLangIndicator.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLangIndicator.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLangIndicator.Location = New System.Drawing.Point(9, 89)
        Me.optLangIndicator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optLangIndicator.Name = "optLangIndicator"
        Me.optLangIndicator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLangIndicator.Size = New System.Drawing.Size(262, 21)
        Me.optLangIndicator.TabIndex = 6
        Me.optLangIndicator.TabStop = True
        Me.optLangIndicator.Text = "Language Indicator"
        Me.optLangIndicator.UseVisualStyleBackColor = False
        '
        'optAutomatic
        '
        Me.optAutomatic.BackColor = System.Drawing.Color.White
        Me.optAutomatic.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAutomatic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAutomatic.Location = New System.Drawing.Point(9, 118)
        Me.optAutomatic.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAutomatic.Name = "optAutomatic"
        Me.optAutomatic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAutomatic.Size = New System.Drawing.Size(300, 21)
        Me.optAutomatic.TabIndex = 5
        Me.optAutomatic.TabStop = True
        Me.optAutomatic.Text = "Automatic (Based on Address)"
        Me.optAutomatic.UseVisualStyleBackColor = False
        '
        'optFrench
        '
        Me.optFrench.BackColor = System.Drawing.Color.White
        Me.optFrench.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFrench.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFrench.Location = New System.Drawing.Point(9, 59)
        Me.optFrench.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optFrench.Name = "optFrench"
        Me.optFrench.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFrench.Size = New System.Drawing.Size(188, 21)
        Me.optFrench.TabIndex = 4
        Me.optFrench.TabStop = True
        Me.optFrench.Text = "All French"
        Me.optFrench.UseVisualStyleBackColor = False
        '
        'optEnglish
        '
        Me.optEnglish.BackColor = System.Drawing.Color.White
        Me.optEnglish.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEnglish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEnglish.Location = New System.Drawing.Point(9, 30)
        Me.optEnglish.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEnglish.Name = "optEnglish"
        Me.optEnglish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEnglish.Size = New System.Drawing.Size(188, 21)
        Me.optEnglish.TabIndex = 3
        Me.optEnglish.TabStop = True
        Me.optEnglish.Text = "All English"
        Me.optEnglish.UseVisualStyleBackColor = False
        '
        'cmbColumn
        '
        Me.cmbColumn.BackColor = System.Drawing.SystemColors.Window
        Me.cmbColumn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbColumn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbColumn.Location = New System.Drawing.Point(187, 20)
        Me.cmbColumn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbColumn.Name = "cmbColumn"
        Me.cmbColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbColumn.Size = New System.Drawing.Size(196, 24)
        Me.cmbColumn.TabIndex = 0
        '
        'genderizationStatus
        '
        Me.genderizationStatus.BackColor = System.Drawing.Color.White
        Me.genderizationStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.genderizationStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.genderizationStatus.Location = New System.Drawing.Point(9, 425)
        Me.genderizationStatus.Name = "genderizationStatus"
        Me.genderizationStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.genderizationStatus.Size = New System.Drawing.Size(374, 21)
        Me.genderizationStatus.TabIndex = 27
        Me.genderizationStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(9, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(172, 34)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Column Updated with value"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(169, 50)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Column to Genderize "
        '
        'FormRealGenderization2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(391, 492)
        Me.Controls.Add(Me.chkIgnore)
        Me.Controls.Add(Me.txtUpdateCol)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdGenderize)
        Me.Controls.Add(Me.FramePrefixes)
        Me.Controls.Add(Me.frameLanguage)
        Me.Controls.Add(Me.cmbColumn)
        Me.Controls.Add(Me.genderizationStatus)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRealGenderization2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Genderization"
        Me.FramePrefixes.ResumeLayout(False)
        Me.FramePrefixes.PerformLayout()
        Me.frameLanguage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
