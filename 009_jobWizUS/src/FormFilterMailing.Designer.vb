<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFilterMailing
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
	Public WithEvents cmdAll As System.Windows.Forms.Button
	Public WithEvents cmdDeclude As System.Windows.Forms.Button
	Public WithEvents cmdInclude As System.Windows.Forms.Button
	Public WithEvents lstStates As System.Windows.Forms.ListBox
	Public WithEvents lstFilterStates As System.Windows.Forms.ListBox
	Public WithEvents chkUnknown As System.Windows.Forms.CheckBox
	Public WithEvents chkRuralRoute As System.Windows.Forms.CheckBox
	Public WithEvents chkPOBox As System.Windows.Forms.CheckBox
	Public WithEvents chkResidence As System.Windows.Forms.CheckBox
	Public WithEvents chkGovernment As System.Windows.Forms.CheckBox
	Public WithEvents chkGeneralDelivery As System.Windows.Forms.CheckBox
	Public WithEvents chkApartment As System.Windows.Forms.CheckBox
	Public WithEvents chkZipCode As System.Windows.Forms.CheckBox
	Public WithEvents chkState As System.Windows.Forms.CheckBox
	Public WithEvents chkCity As System.Windows.Forms.CheckBox
	Public WithEvents chkAddress2 As System.Windows.Forms.CheckBox
	Public WithEvents chkAddress1 As System.Windows.Forms.CheckBox
	Public WithEvents chkCarriageReturn As System.Windows.Forms.CheckBox
	Public WithEvents chkFormFeed As System.Windows.Forms.CheckBox
	Public WithEvents chkWindowsNewLine As System.Windows.Forms.CheckBox
	Public WithEvents chkLineFeed As System.Windows.Forms.CheckBox
	Public WithEvents chkTab As System.Windows.Forms.CheckBox
	Public WithEvents txtRandom As System.Windows.Forms.TextBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents ComboOperators As System.Windows.Forms.ComboBox
	Public WithEvents ComboFields As System.Windows.Forms.ComboBox
	Public WithEvents txtExpertValue As System.Windows.Forms.TextBox
	Public WithEvents Exclude As System.Windows.Forms.Button
	Public WithEvents Previous As System.Windows.Forms.Button
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblExpert As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAll = New System.Windows.Forms.Button()
        Me.cmdDeclude = New System.Windows.Forms.Button()
        Me.cmdInclude = New System.Windows.Forms.Button()
        Me.lstStates = New System.Windows.Forms.ListBox()
        Me.lstFilterStates = New System.Windows.Forms.ListBox()
        Me.chkUnknown = New System.Windows.Forms.CheckBox()
        Me.chkRuralRoute = New System.Windows.Forms.CheckBox()
        Me.chkPOBox = New System.Windows.Forms.CheckBox()
        Me.chkResidence = New System.Windows.Forms.CheckBox()
        Me.chkGovernment = New System.Windows.Forms.CheckBox()
        Me.chkGeneralDelivery = New System.Windows.Forms.CheckBox()
        Me.chkApartment = New System.Windows.Forms.CheckBox()
        Me.chkZipCode = New System.Windows.Forms.CheckBox()
        Me.chkState = New System.Windows.Forms.CheckBox()
        Me.chkCity = New System.Windows.Forms.CheckBox()
        Me.chkAddress2 = New System.Windows.Forms.CheckBox()
        Me.chkAddress1 = New System.Windows.Forms.CheckBox()
        Me.chkCarriageReturn = New System.Windows.Forms.CheckBox()
        Me.chkFormFeed = New System.Windows.Forms.CheckBox()
        Me.chkWindowsNewLine = New System.Windows.Forms.CheckBox()
        Me.chkLineFeed = New System.Windows.Forms.CheckBox()
        Me.chkTab = New System.Windows.Forms.CheckBox()
        Me.txtRandom = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ComboOperators = New System.Windows.Forms.ComboBox()
        Me.ComboFields = New System.Windows.Forms.ComboBox()
        Me.txtExpertValue = New System.Windows.Forms.TextBox()
        Me.Exclude = New System.Windows.Forms.Button()
        Me.Previous = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblExpert = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabFilter = New System.Windows.Forms.TabControl()
        Me.pgLocation = New System.Windows.Forms.TabPage()
        Me.btnCitySubtract = New System.Windows.Forms.Button()
        Me.btnSubtractZip = New System.Windows.Forms.Button()
        Me.lblLocationInformation = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lstCities = New System.Windows.Forms.ListBox()
        Me.btnAddCity = New System.Windows.Forms.Button()
        Me.txtCityEntry = New System.Windows.Forms.TextBox()
        Me.lstZipCodes = New System.Windows.Forms.ListBox()
        Me.btnAddZip = New System.Windows.Forms.Button()
        Me.txtZipEntry = New System.Windows.Forms.TextBox()
        Me.pgAddressType = New System.Windows.Forms.TabPage()
        Me.pgExpert = New System.Windows.Forms.TabPage()
        Me.pgRandom = New System.Windows.Forms.TabPage()
        Me.pgExtraCharacters = New System.Windows.Forms.TabPage()
        Me.pgBlanks = New System.Windows.Forms.TabPage()
        Me.tabFilter.SuspendLayout()
        Me.pgLocation.SuspendLayout()
        Me.pgAddressType.SuspendLayout()
        Me.pgExpert.SuspendLayout()
        Me.pgRandom.SuspendLayout()
        Me.pgExtraCharacters.SuspendLayout()
        Me.pgBlanks.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAll
        '
        Me.cmdAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAll.ForeColor = System.Drawing.Color.White
        Me.cmdAll.Location = New System.Drawing.Point(146, 110)
        Me.cmdAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAll.Name = "cmdAll"
        Me.cmdAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAll.Size = New System.Drawing.Size(32, 30)
        Me.cmdAll.TabIndex = 4
        Me.cmdAll.Text = "|<"
        Me.cmdAll.UseVisualStyleBackColor = False
        '
        'cmdDeclude
        '
        Me.cmdDeclude.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDeclude.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeclude.ForeColor = System.Drawing.Color.White
        Me.cmdDeclude.Location = New System.Drawing.Point(146, 72)
        Me.cmdDeclude.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDeclude.Name = "cmdDeclude"
        Me.cmdDeclude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeclude.Size = New System.Drawing.Size(32, 30)
        Me.cmdDeclude.TabIndex = 3
        Me.cmdDeclude.Text = "<"
        Me.cmdDeclude.UseVisualStyleBackColor = False
        '
        'cmdInclude
        '
        Me.cmdInclude.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdInclude.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInclude.ForeColor = System.Drawing.Color.White
        Me.cmdInclude.Location = New System.Drawing.Point(146, 37)
        Me.cmdInclude.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdInclude.Name = "cmdInclude"
        Me.cmdInclude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInclude.Size = New System.Drawing.Size(32, 30)
        Me.cmdInclude.TabIndex = 2
        Me.cmdInclude.Text = ">"
        Me.cmdInclude.UseVisualStyleBackColor = False
        '
        'lstStates
        '
        Me.lstStates.BackColor = System.Drawing.SystemColors.Window
        Me.lstStates.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstStates.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstStates.ItemHeight = 16
        Me.lstStates.Location = New System.Drawing.Point(6, 31)
        Me.lstStates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstStates.Name = "lstStates"
        Me.lstStates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstStates.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstStates.Size = New System.Drawing.Size(131, 116)
        Me.lstStates.TabIndex = 1
        '
        'lstFilterStates
        '
        Me.lstFilterStates.BackColor = System.Drawing.SystemColors.Window
        Me.lstFilterStates.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFilterStates.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFilterStates.ItemHeight = 16
        Me.lstFilterStates.Location = New System.Drawing.Point(190, 31)
        Me.lstFilterStates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstFilterStates.Name = "lstFilterStates"
        Me.lstFilterStates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFilterStates.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstFilterStates.Size = New System.Drawing.Size(131, 116)
        Me.lstFilterStates.TabIndex = 5
        '
        'chkUnknown
        '
        Me.chkUnknown.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUnknown.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnknown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnknown.Location = New System.Drawing.Point(265, 84)
        Me.chkUnknown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUnknown.Name = "chkUnknown"
        Me.chkUnknown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnknown.Size = New System.Drawing.Size(85, 21)
        Me.chkUnknown.TabIndex = 9
        Me.chkUnknown.Text = "Unknown"
        Me.chkUnknown.UseVisualStyleBackColor = False
        '
        'chkRuralRoute
        '
        Me.chkRuralRoute.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkRuralRoute.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRuralRoute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRuralRoute.Location = New System.Drawing.Point(265, 167)
        Me.chkRuralRoute.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkRuralRoute.Name = "chkRuralRoute"
        Me.chkRuralRoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRuralRoute.Size = New System.Drawing.Size(113, 21)
        Me.chkRuralRoute.TabIndex = 12
        Me.chkRuralRoute.Text = "Rural Route"
        Me.chkRuralRoute.UseVisualStyleBackColor = False
        '
        'chkPOBox
        '
        Me.chkPOBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPOBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPOBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPOBox.Location = New System.Drawing.Point(265, 139)
        Me.chkPOBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPOBox.Name = "chkPOBox"
        Me.chkPOBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPOBox.Size = New System.Drawing.Size(113, 21)
        Me.chkPOBox.TabIndex = 11
        Me.chkPOBox.Text = "P.O. Box"
        Me.chkPOBox.UseVisualStyleBackColor = False
        '
        'chkResidence
        '
        Me.chkResidence.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkResidence.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkResidence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkResidence.Location = New System.Drawing.Point(265, 112)
        Me.chkResidence.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkResidence.Name = "chkResidence"
        Me.chkResidence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkResidence.Size = New System.Drawing.Size(113, 21)
        Me.chkResidence.TabIndex = 10
        Me.chkResidence.Text = "Residence"
        Me.chkResidence.UseVisualStyleBackColor = False
        '
        'chkGovernment
        '
        Me.chkGovernment.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkGovernment.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGovernment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGovernment.Location = New System.Drawing.Point(107, 139)
        Me.chkGovernment.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkGovernment.Name = "chkGovernment"
        Me.chkGovernment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGovernment.Size = New System.Drawing.Size(132, 21)
        Me.chkGovernment.TabIndex = 8
        Me.chkGovernment.Text = "Government"
        Me.chkGovernment.UseVisualStyleBackColor = False
        '
        'chkGeneralDelivery
        '
        Me.chkGeneralDelivery.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkGeneralDelivery.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGeneralDelivery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGeneralDelivery.Location = New System.Drawing.Point(107, 112)
        Me.chkGeneralDelivery.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkGeneralDelivery.Name = "chkGeneralDelivery"
        Me.chkGeneralDelivery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGeneralDelivery.Size = New System.Drawing.Size(132, 21)
        Me.chkGeneralDelivery.TabIndex = 7
        Me.chkGeneralDelivery.Text = "General Delivery"
        Me.chkGeneralDelivery.UseVisualStyleBackColor = False
        '
        'chkApartment
        '
        Me.chkApartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkApartment.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkApartment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkApartment.Location = New System.Drawing.Point(107, 84)
        Me.chkApartment.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkApartment.Name = "chkApartment"
        Me.chkApartment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkApartment.Size = New System.Drawing.Size(132, 21)
        Me.chkApartment.TabIndex = 6
        Me.chkApartment.Text = "Apartment"
        Me.chkApartment.UseVisualStyleBackColor = False
        '
        'chkZipCode
        '
        Me.chkZipCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkZipCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkZipCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkZipCode.Location = New System.Drawing.Point(176, 211)
        Me.chkZipCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkZipCode.Name = "chkZipCode"
        Me.chkZipCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkZipCode.Size = New System.Drawing.Size(141, 20)
        Me.chkZipCode.TabIndex = 28
        Me.chkZipCode.Text = "Zipcode"
        Me.chkZipCode.UseVisualStyleBackColor = False
        '
        'chkState
        '
        Me.chkState.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkState.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkState.Location = New System.Drawing.Point(176, 182)
        Me.chkState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkState.Name = "chkState"
        Me.chkState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkState.Size = New System.Drawing.Size(113, 21)
        Me.chkState.TabIndex = 27
        Me.chkState.Text = "State"
        Me.chkState.UseVisualStyleBackColor = False
        '
        'chkCity
        '
        Me.chkCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCity.Location = New System.Drawing.Point(176, 153)
        Me.chkCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCity.Name = "chkCity"
        Me.chkCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCity.Size = New System.Drawing.Size(76, 21)
        Me.chkCity.TabIndex = 26
        Me.chkCity.Text = "City"
        Me.chkCity.UseVisualStyleBackColor = False
        '
        'chkAddress2
        '
        Me.chkAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAddress2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddress2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddress2.Location = New System.Drawing.Point(176, 124)
        Me.chkAddress2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddress2.Name = "chkAddress2"
        Me.chkAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddress2.Size = New System.Drawing.Size(104, 21)
        Me.chkAddress2.TabIndex = 25
        Me.chkAddress2.Text = "Address 2"
        Me.chkAddress2.UseVisualStyleBackColor = False
        '
        'chkAddress1
        '
        Me.chkAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAddress1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddress1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddress1.Location = New System.Drawing.Point(176, 95)
        Me.chkAddress1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddress1.Name = "chkAddress1"
        Me.chkAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddress1.Size = New System.Drawing.Size(132, 21)
        Me.chkAddress1.TabIndex = 24
        Me.chkAddress1.Text = "Address 1"
        Me.chkAddress1.UseVisualStyleBackColor = False
        '
        'chkCarriageReturn
        '
        Me.chkCarriageReturn.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCarriageReturn.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCarriageReturn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCarriageReturn.Location = New System.Drawing.Point(168, 217)
        Me.chkCarriageReturn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCarriageReturn.Name = "chkCarriageReturn"
        Me.chkCarriageReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCarriageReturn.Size = New System.Drawing.Size(156, 24)
        Me.chkCarriageReturn.TabIndex = 23
        Me.chkCarriageReturn.Text = "Carriage Return"
        Me.chkCarriageReturn.UseVisualStyleBackColor = False
        '
        'chkFormFeed
        '
        Me.chkFormFeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkFormFeed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFormFeed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFormFeed.Location = New System.Drawing.Point(168, 153)
        Me.chkFormFeed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkFormFeed.Name = "chkFormFeed"
        Me.chkFormFeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFormFeed.Size = New System.Drawing.Size(156, 24)
        Me.chkFormFeed.TabIndex = 21
        Me.chkFormFeed.Text = "Form Feed"
        Me.chkFormFeed.UseVisualStyleBackColor = False
        '
        'chkWindowsNewLine
        '
        Me.chkWindowsNewLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkWindowsNewLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWindowsNewLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWindowsNewLine.Location = New System.Drawing.Point(168, 185)
        Me.chkWindowsNewLine.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkWindowsNewLine.Name = "chkWindowsNewLine"
        Me.chkWindowsNewLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWindowsNewLine.Size = New System.Drawing.Size(156, 24)
        Me.chkWindowsNewLine.TabIndex = 22
        Me.chkWindowsNewLine.Text = "Windows new line"
        Me.chkWindowsNewLine.UseVisualStyleBackColor = False
        '
        'chkLineFeed
        '
        Me.chkLineFeed.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkLineFeed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLineFeed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLineFeed.Location = New System.Drawing.Point(168, 121)
        Me.chkLineFeed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLineFeed.Name = "chkLineFeed"
        Me.chkLineFeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLineFeed.Size = New System.Drawing.Size(156, 24)
        Me.chkLineFeed.TabIndex = 20
        Me.chkLineFeed.Text = "Line Feed"
        Me.chkLineFeed.UseVisualStyleBackColor = False
        '
        'chkTab
        '
        Me.chkTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkTab.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTab.Location = New System.Drawing.Point(168, 89)
        Me.chkTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkTab.Name = "chkTab"
        Me.chkTab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTab.Size = New System.Drawing.Size(156, 24)
        Me.chkTab.TabIndex = 19
        Me.chkTab.Text = "Tab"
        Me.chkTab.UseVisualStyleBackColor = False
        '
        'txtRandom
        '
        Me.txtRandom.AcceptsReturn = True
        Me.txtRandom.BackColor = System.Drawing.SystemColors.Window
        Me.txtRandom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRandom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRandom.Location = New System.Drawing.Point(319, 136)
        Me.txtRandom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRandom.MaxLength = 10
        Me.txtRandom.Name = "txtRandom"
        Me.txtRandom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRandom.Size = New System.Drawing.Size(112, 23)
        Me.txtRandom.TabIndex = 18
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 31
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'ComboOperators
        '
        Me.ComboOperators.BackColor = System.Drawing.SystemColors.Window
        Me.ComboOperators.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboOperators.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboOperators.Location = New System.Drawing.Point(180, 147)
        Me.ComboOperators.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboOperators.Name = "ComboOperators"
        Me.ComboOperators.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboOperators.Size = New System.Drawing.Size(94, 24)
        Me.ComboOperators.TabIndex = 16
        '
        'ComboFields
        '
        Me.ComboFields.BackColor = System.Drawing.SystemColors.Window
        Me.ComboFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboFields.Location = New System.Drawing.Point(19, 147)
        Me.ComboFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboFields.Name = "ComboFields"
        Me.ComboFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboFields.Size = New System.Drawing.Size(140, 24)
        Me.ComboFields.TabIndex = 15
        '
        'txtExpertValue
        '
        Me.txtExpertValue.AcceptsReturn = True
        Me.txtExpertValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtExpertValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExpertValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExpertValue.Location = New System.Drawing.Point(296, 148)
        Me.txtExpertValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtExpertValue.MaxLength = 0
        Me.txtExpertValue.Name = "txtExpertValue"
        Me.txtExpertValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExpertValue.Size = New System.Drawing.Size(131, 23)
        Me.txtExpertValue.TabIndex = 17
        '
        'Exclude
        '
        Me.Exclude.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.Exclude.Cursor = System.Windows.Forms.Cursors.Default
        Me.Exclude.ForeColor = System.Drawing.Color.White
        Me.Exclude.Location = New System.Drawing.Point(299, 375)
        Me.Exclude.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Exclude.Name = "Exclude"
        Me.Exclude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Exclude.Size = New System.Drawing.Size(85, 31)
        Me.Exclude.TabIndex = 30
        Me.Exclude.Text = "Next >"
        Me.Exclude.UseVisualStyleBackColor = False
        '
        'Previous
        '
        Me.Previous.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.Previous.CausesValidation = False
        Me.Previous.Cursor = System.Windows.Forms.Cursors.Default
        Me.Previous.ForeColor = System.Drawing.Color.White
        Me.Previous.Location = New System.Drawing.Point(208, 375)
        Me.Previous.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Previous.Name = "Previous"
        Me.Previous.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Previous.Size = New System.Drawing.Size(85, 31)
        Me.Previous.TabIndex = 29
        Me.Previous.Text = "< Back"
        Me.Previous.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(12, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(439, 21)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Remove Records where the following fields are blank"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(6, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(456, 24)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Extra Characters"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(23, 136)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(290, 23)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Enter the number of records to select:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(281, 21)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Filter State"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(161, 313)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(412, 37)
        Me.Label7.TabIndex = 9
        '
        'lblExpert
        '
        Me.lblExpert.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblExpert.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExpert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExpert.Location = New System.Drawing.Point(19, 126)
        Me.lblExpert.Name = "lblExpert"
        Me.lblExpert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExpert.Size = New System.Drawing.Size(160, 21)
        Me.lblExpert.TabIndex = 5
        Me.lblExpert.Text = "Expert Selection"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(232, 195)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(122, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Filter City"
        '
        'tabFilter
        '
        Me.tabFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabFilter.Controls.Add(Me.pgLocation)
        Me.tabFilter.Controls.Add(Me.pgAddressType)
        Me.tabFilter.Controls.Add(Me.pgExpert)
        Me.tabFilter.Controls.Add(Me.pgRandom)
        Me.tabFilter.Controls.Add(Me.pgExtraCharacters)
        Me.tabFilter.Controls.Add(Me.pgBlanks)
        Me.tabFilter.Location = New System.Drawing.Point(2, 0)
        Me.tabFilter.Name = "tabFilter"
        Me.tabFilter.SelectedIndex = 0
        Me.tabFilter.Size = New System.Drawing.Size(473, 368)
        Me.tabFilter.TabIndex = 39
        '
        'pgLocation
        '
        Me.pgLocation.Controls.Add(Me.btnCitySubtract)
        Me.pgLocation.Controls.Add(Me.btnSubtractZip)
        Me.pgLocation.Controls.Add(Me.lblLocationInformation)
        Me.pgLocation.Controls.Add(Me.Label4)
        Me.pgLocation.Controls.Add(Me.lstCities)
        Me.pgLocation.Controls.Add(Me.btnAddCity)
        Me.pgLocation.Controls.Add(Me.txtCityEntry)
        Me.pgLocation.Controls.Add(Me.lstZipCodes)
        Me.pgLocation.Controls.Add(Me.btnAddZip)
        Me.pgLocation.Controls.Add(Me.txtZipEntry)
        Me.pgLocation.Controls.Add(Me.lstStates)
        Me.pgLocation.Controls.Add(Me.lstFilterStates)
        Me.pgLocation.Controls.Add(Me.cmdAll)
        Me.pgLocation.Controls.Add(Me.Label3)
        Me.pgLocation.Controls.Add(Me.cmdDeclude)
        Me.pgLocation.Controls.Add(Me.cmdInclude)
        Me.pgLocation.Controls.Add(Me.Label2)
        Me.pgLocation.Location = New System.Drawing.Point(4, 25)
        Me.pgLocation.Name = "pgLocation"
        Me.pgLocation.Padding = New System.Windows.Forms.Padding(3)
        Me.pgLocation.Size = New System.Drawing.Size(465, 339)
        Me.pgLocation.TabIndex = 0
        Me.pgLocation.Text = "Location"
        Me.pgLocation.UseVisualStyleBackColor = True
        '
        'btnCitySubtract
        '
        Me.btnCitySubtract.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.btnCitySubtract.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCitySubtract.ForeColor = System.Drawing.Color.White
        Me.btnCitySubtract.Location = New System.Drawing.Point(410, 245)
        Me.btnCitySubtract.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCitySubtract.Name = "btnCitySubtract"
        Me.btnCitySubtract.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCitySubtract.Size = New System.Drawing.Size(36, 30)
        Me.btnCitySubtract.TabIndex = 25
        Me.btnCitySubtract.Text = "-"
        Me.btnCitySubtract.UseVisualStyleBackColor = False
        '
        'btnSubtractZip
        '
        Me.btnSubtractZip.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.btnSubtractZip.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSubtractZip.ForeColor = System.Drawing.Color.White
        Me.btnSubtractZip.Location = New System.Drawing.Point(181, 245)
        Me.btnSubtractZip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSubtractZip.Name = "btnSubtractZip"
        Me.btnSubtractZip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSubtractZip.Size = New System.Drawing.Size(36, 30)
        Me.btnSubtractZip.TabIndex = 24
        Me.btnSubtractZip.Text = "-"
        Me.btnSubtractZip.UseVisualStyleBackColor = False
        '
        'lblLocationInformation
        '
        Me.lblLocationInformation.Location = New System.Drawing.Point(6, 152)
        Me.lblLocationInformation.Name = "lblLocationInformation"
        Me.lblLocationInformation.Size = New System.Drawing.Size(453, 43)
        Me.lblLocationInformation.TabIndex = 23
        Me.lblLocationInformation.Text = "Zipcode and city entries can use the ""any"" character ""*"" to match any characters " &
    "that follow."
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(6, 195)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(76, 21)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Filter ZIP"
        '
        'lstCities
        '
        Me.lstCities.FormattingEnabled = True
        Me.lstCities.ItemHeight = 16
        Me.lstCities.Location = New System.Drawing.Point(235, 245)
        Me.lstCities.Name = "lstCities"
        Me.lstCities.Size = New System.Drawing.Size(169, 84)
        Me.lstCities.TabIndex = 21
        '
        'btnAddCity
        '
        Me.btnAddCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.btnAddCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddCity.ForeColor = System.Drawing.Color.White
        Me.btnAddCity.Location = New System.Drawing.Point(410, 212)
        Me.btnAddCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAddCity.Name = "btnAddCity"
        Me.btnAddCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddCity.Size = New System.Drawing.Size(36, 30)
        Me.btnAddCity.TabIndex = 20
        Me.btnAddCity.Text = "+"
        Me.btnAddCity.UseVisualStyleBackColor = False
        '
        'txtCityEntry
        '
        Me.txtCityEntry.Location = New System.Drawing.Point(235, 216)
        Me.txtCityEntry.MaxLength = 30
        Me.txtCityEntry.Name = "txtCityEntry"
        Me.txtCityEntry.Size = New System.Drawing.Size(169, 23)
        Me.txtCityEntry.TabIndex = 19
        '
        'lstZipCodes
        '
        Me.lstZipCodes.FormattingEnabled = True
        Me.lstZipCodes.ItemHeight = 16
        Me.lstZipCodes.Location = New System.Drawing.Point(6, 245)
        Me.lstZipCodes.Name = "lstZipCodes"
        Me.lstZipCodes.Size = New System.Drawing.Size(169, 84)
        Me.lstZipCodes.TabIndex = 18
        '
        'btnAddZip
        '
        Me.btnAddZip.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.btnAddZip.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddZip.ForeColor = System.Drawing.Color.White
        Me.btnAddZip.Location = New System.Drawing.Point(181, 212)
        Me.btnAddZip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAddZip.Name = "btnAddZip"
        Me.btnAddZip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddZip.Size = New System.Drawing.Size(36, 30)
        Me.btnAddZip.TabIndex = 17
        Me.btnAddZip.Text = "+"
        Me.btnAddZip.UseVisualStyleBackColor = False
        '
        'txtZipEntry
        '
        Me.txtZipEntry.Location = New System.Drawing.Point(6, 216)
        Me.txtZipEntry.MaxLength = 5
        Me.txtZipEntry.Name = "txtZipEntry"
        Me.txtZipEntry.Size = New System.Drawing.Size(169, 23)
        Me.txtZipEntry.TabIndex = 16
        '
        'pgAddressType
        '
        Me.pgAddressType.Controls.Add(Me.chkUnknown)
        Me.pgAddressType.Controls.Add(Me.chkApartment)
        Me.pgAddressType.Controls.Add(Me.chkRuralRoute)
        Me.pgAddressType.Controls.Add(Me.chkGeneralDelivery)
        Me.pgAddressType.Controls.Add(Me.chkPOBox)
        Me.pgAddressType.Controls.Add(Me.chkGovernment)
        Me.pgAddressType.Controls.Add(Me.chkResidence)
        Me.pgAddressType.Location = New System.Drawing.Point(4, 25)
        Me.pgAddressType.Name = "pgAddressType"
        Me.pgAddressType.Padding = New System.Windows.Forms.Padding(3)
        Me.pgAddressType.Size = New System.Drawing.Size(465, 339)
        Me.pgAddressType.TabIndex = 1
        Me.pgAddressType.Text = "Address Type"
        Me.pgAddressType.UseVisualStyleBackColor = True
        '
        'pgExpert
        '
        Me.pgExpert.Controls.Add(Me.lblExpert)
        Me.pgExpert.Controls.Add(Me.txtExpertValue)
        Me.pgExpert.Controls.Add(Me.ComboFields)
        Me.pgExpert.Controls.Add(Me.ComboOperators)
        Me.pgExpert.Location = New System.Drawing.Point(4, 25)
        Me.pgExpert.Name = "pgExpert"
        Me.pgExpert.Size = New System.Drawing.Size(465, 339)
        Me.pgExpert.TabIndex = 3
        Me.pgExpert.Text = "Expert"
        Me.pgExpert.UseVisualStyleBackColor = True
        '
        'pgRandom
        '
        Me.pgRandom.Controls.Add(Me.Label9)
        Me.pgRandom.Controls.Add(Me.txtRandom)
        Me.pgRandom.Location = New System.Drawing.Point(4, 25)
        Me.pgRandom.Name = "pgRandom"
        Me.pgRandom.Size = New System.Drawing.Size(465, 339)
        Me.pgRandom.TabIndex = 4
        Me.pgRandom.Text = "Random"
        Me.pgRandom.UseVisualStyleBackColor = True
        '
        'pgExtraCharacters
        '
        Me.pgExtraCharacters.Controls.Add(Me.Label5)
        Me.pgExtraCharacters.Controls.Add(Me.chkTab)
        Me.pgExtraCharacters.Controls.Add(Me.chkLineFeed)
        Me.pgExtraCharacters.Controls.Add(Me.chkWindowsNewLine)
        Me.pgExtraCharacters.Controls.Add(Me.chkFormFeed)
        Me.pgExtraCharacters.Controls.Add(Me.chkCarriageReturn)
        Me.pgExtraCharacters.Location = New System.Drawing.Point(4, 25)
        Me.pgExtraCharacters.Name = "pgExtraCharacters"
        Me.pgExtraCharacters.Size = New System.Drawing.Size(465, 339)
        Me.pgExtraCharacters.TabIndex = 5
        Me.pgExtraCharacters.Text = "Extra Characters"
        Me.pgExtraCharacters.UseVisualStyleBackColor = True
        '
        'pgBlanks
        '
        Me.pgBlanks.Controls.Add(Me.chkZipCode)
        Me.pgBlanks.Controls.Add(Me.Label10)
        Me.pgBlanks.Controls.Add(Me.chkState)
        Me.pgBlanks.Controls.Add(Me.chkAddress1)
        Me.pgBlanks.Controls.Add(Me.chkCity)
        Me.pgBlanks.Controls.Add(Me.chkAddress2)
        Me.pgBlanks.Location = New System.Drawing.Point(4, 25)
        Me.pgBlanks.Name = "pgBlanks"
        Me.pgBlanks.Size = New System.Drawing.Size(465, 339)
        Me.pgBlanks.TabIndex = 6
        Me.pgBlanks.Text = "Blanks"
        Me.pgBlanks.UseVisualStyleBackColor = True
        '
        'FormFilterMailing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(484, 412)
        Me.ControlBox = False
        Me.Controls.Add(Me.tabFilter)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Exclude)
        Me.Controls.Add(Me.Previous)
        Me.Controls.Add(Me.Label7)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFilterMailing"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Job Wizard - Filter Mailing"
        Me.tabFilter.ResumeLayout(False)
        Me.pgLocation.ResumeLayout(False)
        Me.pgLocation.PerformLayout()
        Me.pgAddressType.ResumeLayout(False)
        Me.pgExpert.ResumeLayout(False)
        Me.pgExpert.PerformLayout()
        Me.pgRandom.ResumeLayout(False)
        Me.pgRandom.PerformLayout()
        Me.pgExtraCharacters.ResumeLayout(False)
        Me.pgBlanks.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabFilter As System.Windows.Forms.TabControl
    Friend WithEvents pgLocation As System.Windows.Forms.TabPage
    Friend WithEvents pgAddressType As System.Windows.Forms.TabPage
    Friend WithEvents pgExpert As System.Windows.Forms.TabPage
    Friend WithEvents pgRandom As System.Windows.Forms.TabPage
    Friend WithEvents pgExtraCharacters As System.Windows.Forms.TabPage
    Friend WithEvents pgBlanks As System.Windows.Forms.TabPage
    Friend WithEvents lstZipCodes As System.Windows.Forms.ListBox
    Public WithEvents btnAddZip As System.Windows.Forms.Button
    Friend WithEvents txtZipEntry As System.Windows.Forms.TextBox
    Public WithEvents btnCitySubtract As System.Windows.Forms.Button
    Public WithEvents btnSubtractZip As System.Windows.Forms.Button
    Friend WithEvents lblLocationInformation As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lstCities As System.Windows.Forms.ListBox
    Public WithEvents btnAddCity As System.Windows.Forms.Button
    Friend WithEvents txtCityEntry As System.Windows.Forms.TextBox
#End Region
End Class
