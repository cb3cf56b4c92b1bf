<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormWindowsLabelsProperties2
#Region "Windows Form Designer generated code "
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
	Public WithEvents txtLabelHeight As System.Windows.Forms.TextBox
	Public WithEvents txtLabelStartLeft As System.Windows.Forms.TextBox
	Public WithEvents txtLabelWidth As System.Windows.Forms.TextBox
	Public WithEvents txtLabelStartTop As System.Windows.Forms.TextBox
	Public WithEvents txtLabelDown As System.Windows.Forms.TextBox
	Public WithEvents txtLabelAcross As System.Windows.Forms.TextBox
	Public WithEvents txtSpcVertical As System.Windows.Forms.TextBox
	Public WithEvents txtSpcHorizontal As System.Windows.Forms.TextBox
	Public WithEvents optMetric As System.Windows.Forms.RadioButton
	Public WithEvents optImperial As System.Windows.Forms.RadioButton
	Public WithEvents frameUS_CAN As System.Windows.Forms.Panel
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lblLabelHeightUnits As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblStartLeftUnits As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblWidthUnits As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents lblStartTopunits As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblUnitsVertical As System.Windows.Forms.Label
	Public WithEvents lblSpcVertical As System.Windows.Forms.Label
	Public WithEvents lblSpcHorizontal As System.Windows.Forms.Label
	Public WithEvents lblUnitsHorizontally As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdSelectPrinter As System.Windows.Forms.Button
	Public WithEvents lblPaperSize As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents lblPrinter As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents lblOrientation As System.Windows.Forms.Label
	Public WithEvents lblPaperBn As System.Windows.Forms.Label
	Public WithEvents framePrinter As System.Windows.Forms.GroupBox
	Public WithEvents cmdDeleteTemplate As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdSaveTemplate As System.Windows.Forms.Button
	Public WithEvents txtTemplateName As System.Windows.Forms.TextBox
	Public WithEvents lblFormName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWindowsLabelsProperties2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.txtLabelHeight = New System.Windows.Forms.TextBox()
		Me.txtLabelStartLeft = New System.Windows.Forms.TextBox()
		Me.txtLabelWidth = New System.Windows.Forms.TextBox()
		Me.txtLabelStartTop = New System.Windows.Forms.TextBox()
		Me.txtLabelDown = New System.Windows.Forms.TextBox()
		Me.txtLabelAcross = New System.Windows.Forms.TextBox()
		Me.txtSpcVertical = New System.Windows.Forms.TextBox()
		Me.txtSpcHorizontal = New System.Windows.Forms.TextBox()
		Me.frameUS_CAN = New System.Windows.Forms.Panel()
		Me.optMetric = New System.Windows.Forms.RadioButton()
		Me.optImperial = New System.Windows.Forms.RadioButton()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lblLabelHeightUnits = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.lblStartLeftUnits = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblWidthUnits = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.lblStartTopunits = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lblUnitsVertical = New System.Windows.Forms.Label()
		Me.lblSpcVertical = New System.Windows.Forms.Label()
		Me.lblSpcHorizontal = New System.Windows.Forms.Label()
		Me.lblUnitsHorizontally = New System.Windows.Forms.Label()
		Me.framePrinter = New System.Windows.Forms.GroupBox()
		Me.cmdSelectPrinter = New System.Windows.Forms.Button()
		Me.lblPaperSize = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.lblPrinter = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.Label19 = New System.Windows.Forms.Label()
		Me.lblOrientation = New System.Windows.Forms.Label()
		Me.lblPaperBn = New System.Windows.Forms.Label()
		Me.cmdDeleteTemplate = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.cmdSaveTemplate = New System.Windows.Forms.Button()
		Me.txtTemplateName = New System.Windows.Forms.TextBox()
		Me.lblFormName = New System.Windows.Forms.Label()
		Me.Frame1.SuspendLayout()
		Me.frameUS_CAN.SuspendLayout()
		Me.framePrinter.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.Color.White
		Me.cmdOK.Location = New System.Drawing.Point(606, 266)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(94, 33)
		Me.cmdOK.TabIndex = 42
		Me.cmdOK.Text = "&Ok"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.White
		Me.Frame1.Controls.Add(Me.txtLabelHeight)
		Me.Frame1.Controls.Add(Me.txtLabelStartLeft)
		Me.Frame1.Controls.Add(Me.txtLabelWidth)
		Me.Frame1.Controls.Add(Me.txtLabelStartTop)
		Me.Frame1.Controls.Add(Me.txtLabelDown)
		Me.Frame1.Controls.Add(Me.txtLabelAcross)
		Me.Frame1.Controls.Add(Me.txtSpcVertical)
		Me.Frame1.Controls.Add(Me.txtSpcHorizontal)
		Me.Frame1.Controls.Add(Me.frameUS_CAN)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.lblLabelHeightUnits)
		Me.Frame1.Controls.Add(Me.Label7)
		Me.Frame1.Controls.Add(Me.lblStartLeftUnits)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.lblWidthUnits)
		Me.Frame1.Controls.Add(Me.Label8)
		Me.Frame1.Controls.Add(Me.lblStartTopunits)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.lblUnitsVertical)
		Me.Frame1.Controls.Add(Me.lblSpcVertical)
		Me.Frame1.Controls.Add(Me.lblSpcHorizontal)
		Me.Frame1.Controls.Add(Me.lblUnitsHorizontally)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(336, 0)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(458, 260)
		Me.Frame1.TabIndex = 14
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Label Properties"
		'
		'txtLabelHeight
		'
		Me.txtLabelHeight.AcceptsReturn = True
		Me.txtLabelHeight.BackColor = System.Drawing.SystemColors.Window
		Me.txtLabelHeight.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLabelHeight.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLabelHeight.Location = New System.Drawing.Point(344, 83)
		Me.txtLabelHeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtLabelHeight.MaxLength = 0
		Me.txtLabelHeight.Name = "txtLabelHeight"
		Me.txtLabelHeight.ReadOnly = True
		Me.txtLabelHeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLabelHeight.Size = New System.Drawing.Size(38, 23)
		Me.txtLabelHeight.TabIndex = 39
		Me.txtLabelHeight.Text = "2"
		'
		'txtLabelStartLeft
		'
		Me.txtLabelStartLeft.AcceptsReturn = True
		Me.txtLabelStartLeft.BackColor = System.Drawing.SystemColors.Window
		Me.txtLabelStartLeft.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLabelStartLeft.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLabelStartLeft.Location = New System.Drawing.Point(344, 57)
		Me.txtLabelStartLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtLabelStartLeft.MaxLength = 0
		Me.txtLabelStartLeft.Name = "txtLabelStartLeft"
		Me.txtLabelStartLeft.ReadOnly = True
		Me.txtLabelStartLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLabelStartLeft.Size = New System.Drawing.Size(38, 23)
		Me.txtLabelStartLeft.TabIndex = 36
		Me.txtLabelStartLeft.Text = "0.5"
		'
		'txtLabelWidth
		'
		Me.txtLabelWidth.AcceptsReturn = True
		Me.txtLabelWidth.BackColor = System.Drawing.SystemColors.Window
		Me.txtLabelWidth.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLabelWidth.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLabelWidth.Location = New System.Drawing.Point(344, 135)
		Me.txtLabelWidth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtLabelWidth.MaxLength = 0
		Me.txtLabelWidth.Name = "txtLabelWidth"
		Me.txtLabelWidth.ReadOnly = True
		Me.txtLabelWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLabelWidth.Size = New System.Drawing.Size(38, 23)
		Me.txtLabelWidth.TabIndex = 32
		Me.txtLabelWidth.Text = "3"
		'
		'txtLabelStartTop
		'
		Me.txtLabelStartTop.AcceptsReturn = True
		Me.txtLabelStartTop.BackColor = System.Drawing.SystemColors.Window
		Me.txtLabelStartTop.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLabelStartTop.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLabelStartTop.Location = New System.Drawing.Point(344, 109)
		Me.txtLabelStartTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtLabelStartTop.MaxLength = 0
		Me.txtLabelStartTop.Name = "txtLabelStartTop"
		Me.txtLabelStartTop.ReadOnly = True
		Me.txtLabelStartTop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLabelStartTop.Size = New System.Drawing.Size(38, 23)
		Me.txtLabelStartTop.TabIndex = 30
		Me.txtLabelStartTop.Text = "0.5"
		'
		'txtLabelDown
		'
		Me.txtLabelDown.AcceptsReturn = True
		Me.txtLabelDown.BackColor = System.Drawing.SystemColors.Window
		Me.txtLabelDown.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLabelDown.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLabelDown.Location = New System.Drawing.Point(160, 20)
		Me.txtLabelDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtLabelDown.MaxLength = 0
		Me.txtLabelDown.Name = "txtLabelDown"
		Me.txtLabelDown.ReadOnly = True
		Me.txtLabelDown.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLabelDown.Size = New System.Drawing.Size(38, 23)
		Me.txtLabelDown.TabIndex = 27
		Me.txtLabelDown.Text = "1"
		'
		'txtLabelAcross
		'
		Me.txtLabelAcross.AcceptsReturn = True
		Me.txtLabelAcross.BackColor = System.Drawing.SystemColors.Window
		Me.txtLabelAcross.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLabelAcross.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLabelAcross.Location = New System.Drawing.Point(344, 20)
		Me.txtLabelAcross.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtLabelAcross.MaxLength = 0
		Me.txtLabelAcross.Name = "txtLabelAcross"
		Me.txtLabelAcross.ReadOnly = True
		Me.txtLabelAcross.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLabelAcross.Size = New System.Drawing.Size(38, 23)
		Me.txtLabelAcross.TabIndex = 25
		Me.txtLabelAcross.Text = "1"
		'
		'txtSpcVertical
		'
		Me.txtSpcVertical.AcceptsReturn = True
		Me.txtSpcVertical.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpcVertical.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpcVertical.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpcVertical.Location = New System.Drawing.Point(344, 167)
		Me.txtSpcVertical.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtSpcVertical.MaxLength = 0
		Me.txtSpcVertical.Name = "txtSpcVertical"
		Me.txtSpcVertical.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpcVertical.Size = New System.Drawing.Size(38, 23)
		Me.txtSpcVertical.TabIndex = 23
		Me.txtSpcVertical.Text = "0"
		'
		'txtSpcHorizontal
		'
		Me.txtSpcHorizontal.AcceptsReturn = True
		Me.txtSpcHorizontal.BackColor = System.Drawing.SystemColors.Window
		Me.txtSpcHorizontal.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSpcHorizontal.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSpcHorizontal.Location = New System.Drawing.Point(344, 196)
		Me.txtSpcHorizontal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtSpcHorizontal.MaxLength = 0
		Me.txtSpcHorizontal.Name = "txtSpcHorizontal"
		Me.txtSpcHorizontal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSpcHorizontal.Size = New System.Drawing.Size(38, 23)
		Me.txtSpcHorizontal.TabIndex = 19
		Me.txtSpcHorizontal.Text = "0"
		'
		'frameUS_CAN
		'
		Me.frameUS_CAN.BackColor = System.Drawing.Color.White
		Me.frameUS_CAN.Controls.Add(Me.optMetric)
		Me.frameUS_CAN.Controls.Add(Me.optImperial)
		Me.frameUS_CAN.Cursor = System.Windows.Forms.Cursors.Default
		Me.frameUS_CAN.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameUS_CAN.Location = New System.Drawing.Point(12, 225)
		Me.frameUS_CAN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frameUS_CAN.Name = "frameUS_CAN"
		Me.frameUS_CAN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameUS_CAN.Size = New System.Drawing.Size(438, 31)
		Me.frameUS_CAN.TabIndex = 15
		Me.frameUS_CAN.Visible = False
		'
		'optMetric
		'
		Me.optMetric.BackColor = System.Drawing.Color.White
		Me.optMetric.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMetric.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMetric.Location = New System.Drawing.Point(233, 5)
		Me.optMetric.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMetric.Name = "optMetric"
		Me.optMetric.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMetric.Size = New System.Drawing.Size(150, 21)
		Me.optMetric.TabIndex = 17
		Me.optMetric.Text = "Metric"
		Me.optMetric.UseVisualStyleBackColor = False
		'
		'optImperial
		'
		Me.optImperial.BackColor = System.Drawing.Color.White
		Me.optImperial.Checked = True
		Me.optImperial.Cursor = System.Windows.Forms.Cursors.Default
		Me.optImperial.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optImperial.Location = New System.Drawing.Point(71, 4)
		Me.optImperial.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optImperial.Name = "optImperial"
		Me.optImperial.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optImperial.Size = New System.Drawing.Size(150, 21)
		Me.optImperial.TabIndex = 16
		Me.optImperial.TabStop = True
		Me.optImperial.Text = "Imperial"
		Me.optImperial.UseVisualStyleBackColor = False
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(9, 84)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(329, 21)
		Me.Label4.TabIndex = 5
		Me.Label4.Text = "Label Height"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblLabelHeightUnits
		'
		Me.lblLabelHeightUnits.BackColor = System.Drawing.Color.White
		Me.lblLabelHeightUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLabelHeightUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLabelHeightUnits.Location = New System.Drawing.Point(388, 84)
		Me.lblLabelHeightUnits.Name = "lblLabelHeightUnits"
		Me.lblLabelHeightUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLabelHeightUnits.Size = New System.Drawing.Size(62, 21)
		Me.lblLabelHeightUnits.TabIndex = 38
		Me.lblLabelHeightUnits.Text = "in"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(9, 58)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(329, 21)
		Me.Label7.TabIndex = 37
		Me.Label7.Text = "Start Left"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblStartLeftUnits
		'
		Me.lblStartLeftUnits.BackColor = System.Drawing.Color.White
		Me.lblStartLeftUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStartLeftUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStartLeftUnits.Location = New System.Drawing.Point(388, 58)
		Me.lblStartLeftUnits.Name = "lblStartLeftUnits"
		Me.lblStartLeftUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStartLeftUnits.Size = New System.Drawing.Size(62, 21)
		Me.lblStartLeftUnits.TabIndex = 35
		Me.lblStartLeftUnits.Text = "in"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.White
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(9, 136)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(329, 21)
		Me.Label6.TabIndex = 34
		Me.Label6.Text = "Label Width "
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblWidthUnits
		'
		Me.lblWidthUnits.BackColor = System.Drawing.Color.White
		Me.lblWidthUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblWidthUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblWidthUnits.Location = New System.Drawing.Point(388, 136)
		Me.lblWidthUnits.Name = "lblWidthUnits"
		Me.lblWidthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblWidthUnits.Size = New System.Drawing.Size(62, 21)
		Me.lblWidthUnits.TabIndex = 33
		Me.lblWidthUnits.Text = "in"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(9, 110)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(329, 21)
		Me.Label8.TabIndex = 31
		Me.Label8.Text = "Start Top "
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblStartTopunits
		'
		Me.lblStartTopunits.BackColor = System.Drawing.Color.White
		Me.lblStartTopunits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStartTopunits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStartTopunits.Location = New System.Drawing.Point(388, 110)
		Me.lblStartTopunits.Name = "lblStartTopunits"
		Me.lblStartTopunits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStartTopunits.Size = New System.Drawing.Size(62, 21)
		Me.lblStartTopunits.TabIndex = 29
		Me.lblStartTopunits.Text = "in"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.White
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(9, 21)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(141, 21)
		Me.Label5.TabIndex = 28
		Me.Label5.Text = "Down"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.White
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(217, 21)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(121, 21)
		Me.Label3.TabIndex = 26
		Me.Label3.Text = "Across"
		'
		'lblUnitsVertical
		'
		Me.lblUnitsVertical.BackColor = System.Drawing.Color.White
		Me.lblUnitsVertical.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUnitsVertical.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUnitsVertical.Location = New System.Drawing.Point(388, 168)
		Me.lblUnitsVertical.Name = "lblUnitsVertical"
		Me.lblUnitsVertical.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUnitsVertical.Size = New System.Drawing.Size(62, 21)
		Me.lblUnitsVertical.TabIndex = 24
		Me.lblUnitsVertical.Text = "in"
		'
		'lblSpcVertical
		'
		Me.lblSpcVertical.BackColor = System.Drawing.Color.White
		Me.lblSpcVertical.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSpcVertical.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSpcVertical.Location = New System.Drawing.Point(9, 168)
		Me.lblSpcVertical.Name = "lblSpcVertical"
		Me.lblSpcVertical.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSpcVertical.Size = New System.Drawing.Size(331, 21)
		Me.lblSpcVertical.TabIndex = 22
		Me.lblSpcVertical.Text = "Space between labels Vertically"
		Me.lblSpcVertical.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblSpcHorizontal
		'
		Me.lblSpcHorizontal.BackColor = System.Drawing.Color.White
		Me.lblSpcHorizontal.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSpcHorizontal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSpcHorizontal.Location = New System.Drawing.Point(9, 197)
		Me.lblSpcHorizontal.Name = "lblSpcHorizontal"
		Me.lblSpcHorizontal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSpcHorizontal.Size = New System.Drawing.Size(331, 21)
		Me.lblSpcHorizontal.TabIndex = 21
		Me.lblSpcHorizontal.Text = "Space between lables Horizontally"
		Me.lblSpcHorizontal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblUnitsHorizontally
		'
		Me.lblUnitsHorizontally.BackColor = System.Drawing.Color.White
		Me.lblUnitsHorizontally.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblUnitsHorizontally.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUnitsHorizontally.Location = New System.Drawing.Point(388, 197)
		Me.lblUnitsHorizontally.Name = "lblUnitsHorizontally"
		Me.lblUnitsHorizontally.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblUnitsHorizontally.Size = New System.Drawing.Size(62, 21)
		Me.lblUnitsHorizontally.TabIndex = 20
		Me.lblUnitsHorizontally.Text = "in"
		'
		'framePrinter
		'
		Me.framePrinter.BackColor = System.Drawing.Color.White
		Me.framePrinter.Controls.Add(Me.cmdSelectPrinter)
		Me.framePrinter.Controls.Add(Me.lblPaperSize)
		Me.framePrinter.Controls.Add(Me.Label11)
		Me.framePrinter.Controls.Add(Me.lblPrinter)
		Me.framePrinter.Controls.Add(Me.Label10)
		Me.framePrinter.Controls.Add(Me.Label18)
		Me.framePrinter.Controls.Add(Me.Label19)
		Me.framePrinter.Controls.Add(Me.lblOrientation)
		Me.framePrinter.Controls.Add(Me.lblPaperBn)
		Me.framePrinter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.framePrinter.Location = New System.Drawing.Point(9, 0)
		Me.framePrinter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.framePrinter.Name = "framePrinter"
		Me.framePrinter.Padding = New System.Windows.Forms.Padding(0)
		Me.framePrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.framePrinter.Size = New System.Drawing.Size(309, 233)
		Me.framePrinter.TabIndex = 4
		Me.framePrinter.TabStop = False
		Me.framePrinter.Text = "Printer"
		'
		'cmdSelectPrinter
		'
		Me.cmdSelectPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSelectPrinter.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectPrinter.ForeColor = System.Drawing.Color.White
		Me.cmdSelectPrinter.Location = New System.Drawing.Point(91, 192)
		Me.cmdSelectPrinter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSelectPrinter.Name = "cmdSelectPrinter"
		Me.cmdSelectPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectPrinter.Size = New System.Drawing.Size(209, 31)
		Me.cmdSelectPrinter.TabIndex = 41
		Me.cmdSelectPrinter.Text = "Select Printer"
		Me.cmdSelectPrinter.UseVisualStyleBackColor = False
		'
		'lblPaperSize
		'
		Me.lblPaperSize.BackColor = System.Drawing.Color.White
		Me.lblPaperSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPaperSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPaperSize.Location = New System.Drawing.Point(121, 138)
		Me.lblPaperSize.Name = "lblPaperSize"
		Me.lblPaperSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPaperSize.Size = New System.Drawing.Size(178, 31)
		Me.lblPaperSize.TabIndex = 13
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.White
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(9, 138)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(104, 31)
		Me.Label11.TabIndex = 12
		Me.Label11.Text = "Page Size :"
		'
		'lblPrinter
		'
		Me.lblPrinter.BackColor = System.Drawing.Color.White
		Me.lblPrinter.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPrinter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPrinter.Location = New System.Drawing.Point(121, 20)
		Me.lblPrinter.Name = "lblPrinter"
		Me.lblPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPrinter.Size = New System.Drawing.Size(178, 31)
		Me.lblPrinter.TabIndex = 11
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(9, 20)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(104, 31)
		Me.Label10.TabIndex = 10
		Me.Label10.Text = "Device Name :"
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.White
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(9, 59)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(104, 31)
		Me.Label18.TabIndex = 9
		Me.Label18.Text = "Orientation :"
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.White
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(9, 98)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(104, 31)
		Me.Label19.TabIndex = 8
		Me.Label19.Text = "Paper Bin :"
		'
		'lblOrientation
		'
		Me.lblOrientation.BackColor = System.Drawing.Color.White
		Me.lblOrientation.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOrientation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOrientation.Location = New System.Drawing.Point(121, 59)
		Me.lblOrientation.Name = "lblOrientation"
		Me.lblOrientation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOrientation.Size = New System.Drawing.Size(178, 31)
		Me.lblOrientation.TabIndex = 7
		'
		'lblPaperBn
		'
		Me.lblPaperBn.BackColor = System.Drawing.Color.White
		Me.lblPaperBn.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPaperBn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPaperBn.Location = New System.Drawing.Point(121, 98)
		Me.lblPaperBn.Name = "lblPaperBn"
		Me.lblPaperBn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPaperBn.Size = New System.Drawing.Size(178, 31)
		Me.lblPaperBn.TabIndex = 6
		'
		'cmdDeleteTemplate
		'
		Me.cmdDeleteTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDeleteTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDeleteTemplate.ForeColor = System.Drawing.Color.White
		Me.cmdDeleteTemplate.Location = New System.Drawing.Point(212, 266)
		Me.cmdDeleteTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdDeleteTemplate.Name = "cmdDeleteTemplate"
		Me.cmdDeleteTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDeleteTemplate.Size = New System.Drawing.Size(94, 33)
		Me.cmdDeleteTemplate.TabIndex = 3
		Me.cmdDeleteTemplate.Text = "&Delete"
		Me.cmdDeleteTemplate.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.ForeColor = System.Drawing.Color.White
		Me.cmdExit.Location = New System.Drawing.Point(709, 266)
		Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(85, 33)
		Me.cmdExit.TabIndex = 2
		Me.cmdExit.Text = "&Cancel"
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdSaveTemplate
		'
		Me.cmdSaveTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSaveTemplate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveTemplate.ForeColor = System.Drawing.Color.White
		Me.cmdSaveTemplate.Location = New System.Drawing.Point(100, 266)
		Me.cmdSaveTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
		Me.cmdSaveTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveTemplate.Size = New System.Drawing.Size(94, 33)
		Me.cmdSaveTemplate.TabIndex = 1
		Me.cmdSaveTemplate.Text = "&Save"
		Me.cmdSaveTemplate.UseVisualStyleBackColor = False
		'
		'txtTemplateName
		'
		Me.txtTemplateName.AcceptsReturn = True
		Me.txtTemplateName.BackColor = System.Drawing.SystemColors.Window
		Me.txtTemplateName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTemplateName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTemplateName.Location = New System.Drawing.Point(100, 237)
		Me.txtTemplateName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtTemplateName.MaxLength = 0
		Me.txtTemplateName.Name = "txtTemplateName"
		Me.txtTemplateName.ReadOnly = True
		Me.txtTemplateName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTemplateName.Size = New System.Drawing.Size(206, 23)
		Me.txtTemplateName.TabIndex = 0
		'
		'lblFormName
		'
		Me.lblFormName.BackColor = System.Drawing.Color.White
		Me.lblFormName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFormName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFormName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFormName.Location = New System.Drawing.Point(6, 237)
		Me.lblFormName.Name = "lblFormName"
		Me.lblFormName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFormName.Size = New System.Drawing.Size(85, 50)
		Me.lblFormName.TabIndex = 40
		Me.lblFormName.Text = "Form Name"
		'
		'FormWindowsLabelsProperties2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(798, 304)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.framePrinter)
		Me.Controls.Add(Me.cmdDeleteTemplate)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdSaveTemplate)
		Me.Controls.Add(Me.txtTemplateName)
		Me.Controls.Add(Me.lblFormName)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormWindowsLabelsProperties2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Label Sheet Properties"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.frameUS_CAN.ResumeLayout(False)
		Me.framePrinter.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
