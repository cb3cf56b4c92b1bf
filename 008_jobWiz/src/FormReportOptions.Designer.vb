<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormReportOptions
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
	Public WithEvents _chkReportPrint_5 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportPrint_4 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportPrint_3 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportPrint_2 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportPrint_1 As System.Windows.Forms.CheckBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmbTemplatesList As System.Windows.Forms.ComboBox
	Public WithEvents cmdEdit As System.Windows.Forms.Button
	Public WithEvents cmdDelete As System.Windows.Forms.Button
	Public WithEvents chkPathDefault As System.Windows.Forms.CheckBox
	Public WithEvents chkTrayDefault As System.Windows.Forms.CheckBox
	Public WithEvents chkPrinterDefault As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportPrint_0 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportSave_5 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportSave_4 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportSave_3 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportSave_2 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportSave_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkReportSave_0 As System.Windows.Forms.CheckBox
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents txtReportCopies0 As System.Windows.Forms.NumericUpDown
	Public WithEvents txtReportCopies1 As System.Windows.Forms.NumericUpDown
	Public WithEvents txtReportCopies2 As System.Windows.Forms.NumericUpDown
	Public WithEvents txtReportCopies3 As System.Windows.Forms.NumericUpDown
	Public WithEvents txtReportCopies4 As System.Windows.Forms.NumericUpDown
	Public WithEvents txtReportCopies5 As System.Windows.Forms.NumericUpDown
	Public WithEvents txtReportsPath As System.Windows.Forms.TextBox
	Public WithEvents cmbReportPrinter As System.Windows.Forms.ComboBox
	Public WithEvents cmbReportTray As System.Windows.Forms.ComboBox
	Public WithEvents _lblReportCopies_5 As System.Windows.Forms.Label
	Public WithEvents lblReportPathError As System.Windows.Forms.Label
	Public WithEvents _lblReport_0 As System.Windows.Forms.Label
	Public WithEvents _lblReportCopies_0 As System.Windows.Forms.Label
	Public WithEvents _lblReport_1 As System.Windows.Forms.Label
	Public WithEvents _lblReportCopies_1 As System.Windows.Forms.Label
	Public WithEvents _lblReport_2 As System.Windows.Forms.Label
	Public WithEvents _lblReportCopies_2 As System.Windows.Forms.Label
	Public WithEvents _lblReport_3 As System.Windows.Forms.Label
	Public WithEvents _lblReportCopies_3 As System.Windows.Forms.Label
	Public WithEvents _lblReport_4 As System.Windows.Forms.Label
	Public WithEvents _lblReportCopies_4 As System.Windows.Forms.Label
	Public WithEvents _lblReport_5 As System.Windows.Forms.Label
	Public WithEvents lblReportsSave As System.Windows.Forms.Label
	Public WithEvents lblReportsPrint As System.Windows.Forms.Label
	Public WithEvents lblReportTray As System.Windows.Forms.Label
	Public WithEvents fraReportOptions As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._chkReportPrint_5 = New System.Windows.Forms.CheckBox
        Me._chkReportPrint_4 = New System.Windows.Forms.CheckBox
        Me._chkReportPrint_3 = New System.Windows.Forms.CheckBox
        Me._chkReportPrint_2 = New System.Windows.Forms.CheckBox
        Me._chkReportPrint_1 = New System.Windows.Forms.CheckBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmbTemplatesList = New System.Windows.Forms.ComboBox
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.fraReportOptions = New System.Windows.Forms.Panel
        Me.chkPathDefault = New System.Windows.Forms.CheckBox
        Me.chkTrayDefault = New System.Windows.Forms.CheckBox
        Me.chkPrinterDefault = New System.Windows.Forms.CheckBox
        Me._chkReportPrint_0 = New System.Windows.Forms.CheckBox
        Me._chkReportSave_5 = New System.Windows.Forms.CheckBox
        Me._chkReportSave_4 = New System.Windows.Forms.CheckBox
        Me._chkReportSave_3 = New System.Windows.Forms.CheckBox
        Me._chkReportSave_2 = New System.Windows.Forms.CheckBox
        Me._chkReportSave_1 = New System.Windows.Forms.CheckBox
        Me._chkReportSave_0 = New System.Windows.Forms.CheckBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.txtReportCopies0 = New System.Windows.Forms.NumericUpDown
        Me.txtReportCopies1 = New System.Windows.Forms.NumericUpDown
        Me.txtReportCopies2 = New System.Windows.Forms.NumericUpDown
        Me.txtReportCopies3 = New System.Windows.Forms.NumericUpDown
        Me.txtReportCopies4 = New System.Windows.Forms.NumericUpDown
        Me.txtReportCopies5 = New System.Windows.Forms.NumericUpDown
        Me.txtReportsPath = New System.Windows.Forms.TextBox
        Me.cmbReportPrinter = New System.Windows.Forms.ComboBox
        Me.cmbReportTray = New System.Windows.Forms.ComboBox
        Me._lblReportCopies_5 = New System.Windows.Forms.Label
        Me.lblReportPathError = New System.Windows.Forms.Label
        Me._lblReport_0 = New System.Windows.Forms.Label
        Me._lblReportCopies_0 = New System.Windows.Forms.Label
        Me._lblReport_1 = New System.Windows.Forms.Label
        Me._lblReportCopies_1 = New System.Windows.Forms.Label
        Me._lblReport_2 = New System.Windows.Forms.Label
        Me._lblReportCopies_2 = New System.Windows.Forms.Label
        Me._lblReport_3 = New System.Windows.Forms.Label
        Me._lblReportCopies_3 = New System.Windows.Forms.Label
        Me._lblReport_4 = New System.Windows.Forms.Label
        Me._lblReportCopies_4 = New System.Windows.Forms.Label
        Me._lblReport_5 = New System.Windows.Forms.Label
        Me.lblReportsSave = New System.Windows.Forms.Label
        Me.lblReportsPrint = New System.Windows.Forms.Label
        Me.lblReportTray = New System.Windows.Forms.Label
        Me.fraReportOptions.SuspendLayout()
        CType(Me.txtReportCopies0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportCopies1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportCopies2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportCopies3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportCopies4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportCopies5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_chkReportPrint_5
        '
        Me._chkReportPrint_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportPrint_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportPrint_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportPrint_5.Location = New System.Drawing.Point(320, 178)
        Me._chkReportPrint_5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportPrint_5.Name = "_chkReportPrint_5"
        Me._chkReportPrint_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportPrint_5.Size = New System.Drawing.Size(76, 21)
        Me._chkReportPrint_5.TabIndex = 49
        Me._chkReportPrint_5.Text = "Print"
        Me._chkReportPrint_5.UseVisualStyleBackColor = False
        '
        '_chkReportPrint_4
        '
        Me._chkReportPrint_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportPrint_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportPrint_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportPrint_4.Location = New System.Drawing.Point(320, 149)
        Me._chkReportPrint_4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportPrint_4.Name = "_chkReportPrint_4"
        Me._chkReportPrint_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportPrint_4.Size = New System.Drawing.Size(76, 21)
        Me._chkReportPrint_4.TabIndex = 48
        Me._chkReportPrint_4.Text = "Print"
        Me._chkReportPrint_4.UseVisualStyleBackColor = False
        '
        '_chkReportPrint_3
        '
        Me._chkReportPrint_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportPrint_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportPrint_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportPrint_3.Location = New System.Drawing.Point(320, 120)
        Me._chkReportPrint_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportPrint_3.Name = "_chkReportPrint_3"
        Me._chkReportPrint_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportPrint_3.Size = New System.Drawing.Size(76, 21)
        Me._chkReportPrint_3.TabIndex = 47
        Me._chkReportPrint_3.Text = "Print"
        Me._chkReportPrint_3.UseVisualStyleBackColor = False
        '
        '_chkReportPrint_2
        '
        Me._chkReportPrint_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportPrint_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportPrint_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportPrint_2.Location = New System.Drawing.Point(320, 81)
        Me._chkReportPrint_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportPrint_2.Name = "_chkReportPrint_2"
        Me._chkReportPrint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportPrint_2.Size = New System.Drawing.Size(76, 21)
        Me._chkReportPrint_2.TabIndex = 46
        Me._chkReportPrint_2.Text = "Print"
        Me._chkReportPrint_2.UseVisualStyleBackColor = False
        '
        '_chkReportPrint_1
        '
        Me._chkReportPrint_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportPrint_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportPrint_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportPrint_1.Location = New System.Drawing.Point(320, 40)
        Me._chkReportPrint_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportPrint_1.Name = "_chkReportPrint_1"
        Me._chkReportPrint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportPrint_1.Size = New System.Drawing.Size(76, 21)
        Me._chkReportPrint_1.TabIndex = 45
        Me._chkReportPrint_1.Text = "Print"
        Me._chkReportPrint_1.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(367, 410)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(72, 31)
        Me.cmdCancel.TabIndex = 43
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(446, 410)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(72, 31)
        Me.cmdOk.TabIndex = 26
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmbTemplatesList
        '
        Me.cmbTemplatesList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbTemplatesList.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTemplatesList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTemplatesList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTemplatesList.Location = New System.Drawing.Point(9, 364)
        Me.cmbTemplatesList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbTemplatesList.Name = "cmbTemplatesList"
        Me.cmbTemplatesList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTemplatesList.Size = New System.Drawing.Size(235, 24)
        Me.cmbTemplatesList.TabIndex = 25
        Me.cmbTemplatesList.Tag = "excludefromtemplate"
        Me.cmbTemplatesList.Text = "cmbTemplatesList"
        '
        'cmdEdit
        '
        Me.cmdEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEdit.ForeColor = System.Drawing.Color.White
        Me.cmdEdit.Location = New System.Drawing.Point(131, 396)
        Me.cmdEdit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEdit.Size = New System.Drawing.Size(113, 45)
        Me.cmdEdit.TabIndex = 24
        Me.cmdEdit.Text = "Save Template"
        Me.cmdEdit.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Location = New System.Drawing.Point(9, 396)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(113, 45)
        Me.cmdDelete.TabIndex = 23
        Me.cmdDelete.Text = "Delete Template"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'fraReportOptions
        '
        Me.fraReportOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraReportOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraReportOptions.Controls.Add(Me.chkPathDefault)
        Me.fraReportOptions.Controls.Add(Me.chkTrayDefault)
        Me.fraReportOptions.Controls.Add(Me.chkPrinterDefault)
        Me.fraReportOptions.Controls.Add(Me._chkReportPrint_0)
        Me.fraReportOptions.Controls.Add(Me._chkReportSave_5)
        Me.fraReportOptions.Controls.Add(Me._chkReportSave_4)
        Me.fraReportOptions.Controls.Add(Me._chkReportSave_3)
        Me.fraReportOptions.Controls.Add(Me._chkReportSave_2)
        Me.fraReportOptions.Controls.Add(Me._chkReportSave_1)
        Me.fraReportOptions.Controls.Add(Me._chkReportSave_0)
        Me.fraReportOptions.Controls.Add(Me.cmdBrowse)
        Me.fraReportOptions.Controls.Add(Me.txtReportCopies0)
        Me.fraReportOptions.Controls.Add(Me.txtReportCopies1)
        Me.fraReportOptions.Controls.Add(Me.txtReportCopies2)
        Me.fraReportOptions.Controls.Add(Me.txtReportCopies3)
        Me.fraReportOptions.Controls.Add(Me.txtReportCopies4)
        Me.fraReportOptions.Controls.Add(Me.txtReportCopies5)
        Me.fraReportOptions.Controls.Add(Me.txtReportsPath)
        Me.fraReportOptions.Controls.Add(Me.cmbReportPrinter)
        Me.fraReportOptions.Controls.Add(Me.cmbReportTray)
        Me.fraReportOptions.Controls.Add(Me._lblReportCopies_5)
        Me.fraReportOptions.Controls.Add(Me.lblReportPathError)
        Me.fraReportOptions.Controls.Add(Me._lblReport_0)
        Me.fraReportOptions.Controls.Add(Me._lblReportCopies_0)
        Me.fraReportOptions.Controls.Add(Me._lblReport_1)
        Me.fraReportOptions.Controls.Add(Me._lblReportCopies_1)
        Me.fraReportOptions.Controls.Add(Me._lblReport_2)
        Me.fraReportOptions.Controls.Add(Me._lblReportCopies_2)
        Me.fraReportOptions.Controls.Add(Me._lblReport_3)
        Me.fraReportOptions.Controls.Add(Me._lblReportCopies_3)
        Me.fraReportOptions.Controls.Add(Me._lblReport_4)
        Me.fraReportOptions.Controls.Add(Me._lblReportCopies_4)
        Me.fraReportOptions.Controls.Add(Me._lblReport_5)
        Me.fraReportOptions.Controls.Add(Me.lblReportsSave)
        Me.fraReportOptions.Controls.Add(Me.lblReportsPrint)
        Me.fraReportOptions.Controls.Add(Me.lblReportTray)
        Me.fraReportOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraReportOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraReportOptions.Location = New System.Drawing.Point(0, 0)
        Me.fraReportOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraReportOptions.Name = "fraReportOptions"
        Me.fraReportOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraReportOptions.Size = New System.Drawing.Size(524, 345)
        Me.fraReportOptions.TabIndex = 0
        '
        'chkPathDefault
        '
        Me.chkPathDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPathDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPathDefault.Enabled = False
        Me.chkPathDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPathDefault.Location = New System.Drawing.Point(428, 309)
        Me.chkPathDefault.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPathDefault.Name = "chkPathDefault"
        Me.chkPathDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPathDefault.Size = New System.Drawing.Size(94, 21)
        Me.chkPathDefault.TabIndex = 52
        Me.chkPathDefault.Text = "Default"
        Me.chkPathDefault.UseVisualStyleBackColor = False
        '
        'chkTrayDefault
        '
        Me.chkTrayDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkTrayDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTrayDefault.Enabled = False
        Me.chkTrayDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTrayDefault.Location = New System.Drawing.Point(309, 249)
        Me.chkTrayDefault.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkTrayDefault.Name = "chkTrayDefault"
        Me.chkTrayDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTrayDefault.Size = New System.Drawing.Size(94, 21)
        Me.chkTrayDefault.TabIndex = 51
        Me.chkTrayDefault.Text = "Default"
        Me.chkTrayDefault.UseVisualStyleBackColor = False
        '
        'chkPrinterDefault
        '
        Me.chkPrinterDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPrinterDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPrinterDefault.Enabled = False
        Me.chkPrinterDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPrinterDefault.Location = New System.Drawing.Point(309, 220)
        Me.chkPrinterDefault.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPrinterDefault.Name = "chkPrinterDefault"
        Me.chkPrinterDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPrinterDefault.Size = New System.Drawing.Size(94, 21)
        Me.chkPrinterDefault.TabIndex = 50
        Me.chkPrinterDefault.Text = "Default"
        Me.chkPrinterDefault.UseVisualStyleBackColor = False
        '
        '_chkReportPrint_0
        '
        Me._chkReportPrint_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportPrint_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportPrint_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportPrint_0.Location = New System.Drawing.Point(320, 11)
        Me._chkReportPrint_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportPrint_0.Name = "_chkReportPrint_0"
        Me._chkReportPrint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportPrint_0.Size = New System.Drawing.Size(76, 21)
        Me._chkReportPrint_0.TabIndex = 44
        Me._chkReportPrint_0.Text = "Print"
        Me._chkReportPrint_0.UseVisualStyleBackColor = False
        '
        '_chkReportSave_5
        '
        Me._chkReportSave_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportSave_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportSave_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportSave_5.Location = New System.Drawing.Point(224, 178)
        Me._chkReportSave_5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportSave_5.Name = "_chkReportSave_5"
        Me._chkReportSave_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportSave_5.Size = New System.Drawing.Size(90, 21)
        Me._chkReportSave_5.TabIndex = 36
        Me._chkReportSave_5.Text = "Save"
        Me._chkReportSave_5.UseVisualStyleBackColor = False
        '
        '_chkReportSave_4
        '
        Me._chkReportSave_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportSave_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportSave_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportSave_4.Location = New System.Drawing.Point(224, 149)
        Me._chkReportSave_4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportSave_4.Name = "_chkReportSave_4"
        Me._chkReportSave_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportSave_4.Size = New System.Drawing.Size(90, 21)
        Me._chkReportSave_4.TabIndex = 35
        Me._chkReportSave_4.Text = "Save"
        Me._chkReportSave_4.UseVisualStyleBackColor = False
        '
        '_chkReportSave_3
        '
        Me._chkReportSave_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportSave_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportSave_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportSave_3.Location = New System.Drawing.Point(224, 120)
        Me._chkReportSave_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportSave_3.Name = "_chkReportSave_3"
        Me._chkReportSave_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportSave_3.Size = New System.Drawing.Size(90, 21)
        Me._chkReportSave_3.TabIndex = 34
        Me._chkReportSave_3.Text = "Save"
        Me._chkReportSave_3.UseVisualStyleBackColor = False
        '
        '_chkReportSave_2
        '
        Me._chkReportSave_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportSave_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportSave_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportSave_2.Location = New System.Drawing.Point(224, 81)
        Me._chkReportSave_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportSave_2.Name = "_chkReportSave_2"
        Me._chkReportSave_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportSave_2.Size = New System.Drawing.Size(90, 21)
        Me._chkReportSave_2.TabIndex = 33
        Me._chkReportSave_2.Text = "Save"
        Me._chkReportSave_2.UseVisualStyleBackColor = False
        '
        '_chkReportSave_1
        '
        Me._chkReportSave_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportSave_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportSave_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportSave_1.Location = New System.Drawing.Point(224, 40)
        Me._chkReportSave_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportSave_1.Name = "_chkReportSave_1"
        Me._chkReportSave_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportSave_1.Size = New System.Drawing.Size(90, 21)
        Me._chkReportSave_1.TabIndex = 32
        Me._chkReportSave_1.Text = "Save"
        Me._chkReportSave_1.UseVisualStyleBackColor = False
        '
        '_chkReportSave_0
        '
        Me._chkReportSave_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._chkReportSave_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkReportSave_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chkReportSave_0.Location = New System.Drawing.Point(224, 11)
        Me._chkReportSave_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._chkReportSave_0.Name = "_chkReportSave_0"
        Me._chkReportSave_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkReportSave_0.Size = New System.Drawing.Size(90, 21)
        Me._chkReportSave_0.TabIndex = 31
        Me._chkReportSave_0.Text = "Save"
        Me._chkReportSave_0.UseVisualStyleBackColor = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowse.CausesValidation = False
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.Enabled = False
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(344, 307)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(76, 25)
        Me.cmdBrowse.TabIndex = 27
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'txtReportCopies0
        '
        Me.txtReportCopies0.Location = New System.Drawing.Point(401, 10)
        Me.txtReportCopies0.Name = "txtReportCopies0"
        Me.txtReportCopies0.Size = New System.Drawing.Size(47, 23)
        Me.txtReportCopies0.TabIndex = 3
        Me.txtReportCopies0.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtReportCopies0.Visible = False
        '
        'txtReportCopies1
        '
        Me.txtReportCopies1.Location = New System.Drawing.Point(401, 39)
        Me.txtReportCopies1.Name = "txtReportCopies1"
        Me.txtReportCopies1.Size = New System.Drawing.Size(47, 23)
        Me.txtReportCopies1.TabIndex = 7
        Me.txtReportCopies1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtReportCopies1.Visible = False
        '
        'txtReportCopies2
        '
        Me.txtReportCopies2.Location = New System.Drawing.Point(401, 80)
        Me.txtReportCopies2.Name = "txtReportCopies2"
        Me.txtReportCopies2.Size = New System.Drawing.Size(47, 23)
        Me.txtReportCopies2.TabIndex = 6
        Me.txtReportCopies2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtReportCopies2.Visible = False
        '
        'txtReportCopies3
        '
        Me.txtReportCopies3.Location = New System.Drawing.Point(401, 119)
        Me.txtReportCopies3.Name = "txtReportCopies3"
        Me.txtReportCopies3.Size = New System.Drawing.Size(47, 23)
        Me.txtReportCopies3.TabIndex = 5
        Me.txtReportCopies3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtReportCopies3.Visible = False
        '
        'txtReportCopies4
        '
        Me.txtReportCopies4.Location = New System.Drawing.Point(401, 148)
        Me.txtReportCopies4.Name = "txtReportCopies4"
        Me.txtReportCopies4.Size = New System.Drawing.Size(47, 23)
        Me.txtReportCopies4.TabIndex = 4
        Me.txtReportCopies4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtReportCopies4.Visible = False
        '
        'txtReportCopies5
        '
        Me.txtReportCopies5.Location = New System.Drawing.Point(401, 177)
        Me.txtReportCopies5.Name = "txtReportCopies5"
        Me.txtReportCopies5.Size = New System.Drawing.Size(47, 23)
        Me.txtReportCopies5.TabIndex = 29
        Me.txtReportCopies5.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtReportCopies5.Visible = False
        '
        'txtReportsPath
        '
        Me.txtReportsPath.AcceptsReturn = True
        Me.txtReportsPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtReportsPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtReportsPath.Enabled = False
        Me.txtReportsPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtReportsPath.Location = New System.Drawing.Point(8, 308)
        Me.txtReportsPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtReportsPath.MaxLength = 0
        Me.txtReportsPath.Name = "txtReportsPath"
        Me.txtReportsPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtReportsPath.Size = New System.Drawing.Size(327, 23)
        Me.txtReportsPath.TabIndex = 3
        Me.txtReportsPath.Text = "<Click to change>"
        '
        'cmbReportPrinter
        '
        Me.cmbReportPrinter.BackColor = System.Drawing.SystemColors.Window
        Me.cmbReportPrinter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbReportPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportPrinter.Enabled = False
        Me.cmbReportPrinter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbReportPrinter.Location = New System.Drawing.Point(94, 218)
        Me.cmbReportPrinter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbReportPrinter.Name = "cmbReportPrinter"
        Me.cmbReportPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbReportPrinter.Size = New System.Drawing.Size(206, 24)
        Me.cmbReportPrinter.TabIndex = 2
        '
        'cmbReportTray
        '
        Me.cmbReportTray.BackColor = System.Drawing.SystemColors.Window
        Me.cmbReportTray.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbReportTray.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportTray.Enabled = False
        Me.cmbReportTray.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbReportTray.Location = New System.Drawing.Point(94, 247)
        Me.cmbReportTray.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbReportTray.Name = "cmbReportTray"
        Me.cmbReportTray.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbReportTray.Size = New System.Drawing.Size(206, 24)
        Me.cmbReportTray.TabIndex = 1
        '
        '_lblReportCopies_5
        '
        Me._lblReportCopies_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReportCopies_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReportCopies_5.Enabled = False
        Me._lblReportCopies_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReportCopies_5.Location = New System.Drawing.Point(457, 178)
        Me._lblReportCopies_5.Name = "_lblReportCopies_5"
        Me._lblReportCopies_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReportCopies_5.Size = New System.Drawing.Size(49, 21)
        Me._lblReportCopies_5.TabIndex = 30
        Me._lblReportCopies_5.Text = "Copies"
        Me._lblReportCopies_5.Visible = False
        '
        'lblReportPathError
        '
        Me.lblReportPathError.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblReportPathError.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportPathError.ForeColor = System.Drawing.Color.Red
        Me.lblReportPathError.Location = New System.Drawing.Point(140, 236)
        Me.lblReportPathError.Name = "lblReportPathError"
        Me.lblReportPathError.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportPathError.Size = New System.Drawing.Size(178, 21)
        Me.lblReportPathError.TabIndex = 28
        '
        '_lblReport_0
        '
        Me._lblReport_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReport_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_0.Location = New System.Drawing.Point(5, 11)
        Me._lblReport_0.Name = "_lblReport_0"
        Me._lblReport_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_0.Size = New System.Drawing.Size(216, 21)
        Me._lblReport_0.TabIndex = 22
        Me._lblReport_0.Text = "Statement of Mailing"
        '
        '_lblReportCopies_0
        '
        Me._lblReportCopies_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReportCopies_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReportCopies_0.Enabled = False
        Me._lblReportCopies_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReportCopies_0.Location = New System.Drawing.Point(457, 11)
        Me._lblReportCopies_0.Name = "_lblReportCopies_0"
        Me._lblReportCopies_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReportCopies_0.Size = New System.Drawing.Size(49, 21)
        Me._lblReportCopies_0.TabIndex = 21
        Me._lblReportCopies_0.Text = "Copies"
        Me._lblReportCopies_0.Visible = False
        '
        '_lblReport_1
        '
        Me._lblReport_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReport_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_1.Location = New System.Drawing.Point(5, 40)
        Me._lblReport_1.Name = "_lblReport_1"
        Me._lblReport_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_1.Size = New System.Drawing.Size(216, 21)
        Me._lblReport_1.TabIndex = 20
        Me._lblReport_1.Text = "Container and Bundle"
        '
        '_lblReportCopies_1
        '
        Me._lblReportCopies_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReportCopies_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReportCopies_1.Enabled = False
        Me._lblReportCopies_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReportCopies_1.Location = New System.Drawing.Point(457, 40)
        Me._lblReportCopies_1.Name = "_lblReportCopies_1"
        Me._lblReportCopies_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReportCopies_1.Size = New System.Drawing.Size(49, 21)
        Me._lblReportCopies_1.TabIndex = 19
        Me._lblReportCopies_1.Text = "Copies"
        Me._lblReportCopies_1.Visible = False
        '
        '_lblReport_2
        '
        Me._lblReport_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReport_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_2.Location = New System.Drawing.Point(5, 70)
        Me._lblReport_2.Name = "_lblReport_2"
        Me._lblReport_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_2.Size = New System.Drawing.Size(216, 42)
        Me._lblReport_2.TabIndex = 18
        Me._lblReport_2.Text = "Delivery Office Volume Summary"
        Me._lblReport_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblReportCopies_2
        '
        Me._lblReportCopies_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReportCopies_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReportCopies_2.Enabled = False
        Me._lblReportCopies_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReportCopies_2.Location = New System.Drawing.Point(457, 81)
        Me._lblReportCopies_2.Name = "_lblReportCopies_2"
        Me._lblReportCopies_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReportCopies_2.Size = New System.Drawing.Size(49, 21)
        Me._lblReportCopies_2.TabIndex = 17
        Me._lblReportCopies_2.Text = "Copies"
        Me._lblReportCopies_2.Visible = False
        '
        '_lblReport_3
        '
        Me._lblReport_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReport_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_3.Location = New System.Drawing.Point(5, 120)
        Me._lblReport_3.Name = "_lblReport_3"
        Me._lblReport_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_3.Size = New System.Drawing.Size(216, 21)
        Me._lblReport_3.TabIndex = 16
        Me._lblReport_3.Text = "Validation"
        '
        '_lblReportCopies_3
        '
        Me._lblReportCopies_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReportCopies_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReportCopies_3.Enabled = False
        Me._lblReportCopies_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReportCopies_3.Location = New System.Drawing.Point(457, 120)
        Me._lblReportCopies_3.Name = "_lblReportCopies_3"
        Me._lblReportCopies_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReportCopies_3.Size = New System.Drawing.Size(49, 21)
        Me._lblReportCopies_3.TabIndex = 15
        Me._lblReportCopies_3.Text = "Copies"
        Me._lblReportCopies_3.Visible = False
        '
        '_lblReport_4
        '
        Me._lblReport_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReport_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_4.Location = New System.Drawing.Point(5, 149)
        Me._lblReport_4.Name = "_lblReport_4"
        Me._lblReport_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_4.Size = New System.Drawing.Size(216, 21)
        Me._lblReport_4.TabIndex = 14
        Me._lblReport_4.Text = "Corrected"
        '
        '_lblReportCopies_4
        '
        Me._lblReportCopies_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReportCopies_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReportCopies_4.Enabled = False
        Me._lblReportCopies_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReportCopies_4.Location = New System.Drawing.Point(457, 149)
        Me._lblReportCopies_4.Name = "_lblReportCopies_4"
        Me._lblReportCopies_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReportCopies_4.Size = New System.Drawing.Size(49, 21)
        Me._lblReportCopies_4.TabIndex = 13
        Me._lblReportCopies_4.Text = "Copies"
        Me._lblReportCopies_4.Visible = False
        '
        '_lblReport_5
        '
        Me._lblReport_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me._lblReport_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblReport_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblReport_5.Location = New System.Drawing.Point(5, 178)
        Me._lblReport_5.Name = "_lblReport_5"
        Me._lblReport_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblReport_5.Size = New System.Drawing.Size(216, 21)
        Me._lblReport_5.TabIndex = 12
        Me._lblReport_5.Text = "Uncorrectable"
        '
        'lblReportsSave
        '
        Me.lblReportsSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblReportsSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportsSave.Enabled = False
        Me.lblReportsSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReportsSave.Location = New System.Drawing.Point(8, 288)
        Me.lblReportsSave.Name = "lblReportsSave"
        Me.lblReportsSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportsSave.Size = New System.Drawing.Size(94, 21)
        Me.lblReportsSave.TabIndex = 11
        Me.lblReportsSave.Text = "Save To:"
        '
        'lblReportsPrint
        '
        Me.lblReportsPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblReportsPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportsPrint.Enabled = False
        Me.lblReportsPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReportsPrint.Location = New System.Drawing.Point(9, 221)
        Me.lblReportsPrint.Name = "lblReportsPrint"
        Me.lblReportsPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportsPrint.Size = New System.Drawing.Size(79, 21)
        Me.lblReportsPrint.TabIndex = 10
        Me.lblReportsPrint.Text = "Printer:"
        '
        'lblReportTray
        '
        Me.lblReportTray.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblReportTray.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportTray.Enabled = False
        Me.lblReportTray.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReportTray.Location = New System.Drawing.Point(9, 250)
        Me.lblReportTray.Name = "lblReportTray"
        Me.lblReportTray.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportTray.Size = New System.Drawing.Size(79, 21)
        Me.lblReportTray.TabIndex = 9
        Me.lblReportTray.Text = "Tray:"
        '
        'FormReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(526, 444)
        Me.Controls.Add(Me._chkReportPrint_5)
        Me.Controls.Add(Me._chkReportPrint_4)
        Me.Controls.Add(Me._chkReportPrint_3)
        Me.Controls.Add(Me._chkReportPrint_2)
        Me.Controls.Add(Me._chkReportPrint_1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmbTemplatesList)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.fraReportOptions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(1768, 239)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormReportOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Templates - Canadian Sort"
        Me.fraReportOptions.ResumeLayout(False)
        Me.fraReportOptions.PerformLayout()
        CType(Me.txtReportCopies0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportCopies1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportCopies2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportCopies3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportCopies4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportCopies5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
