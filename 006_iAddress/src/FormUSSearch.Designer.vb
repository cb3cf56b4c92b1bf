<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUSSearch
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
	Public WithEvents cmdRevert As System.Windows.Forms.Button
	Public WithEvents txtFirmName As System.Windows.Forms.TextBox
	Public WithEvents cmdClear As System.Windows.Forms.Button
	Public WithEvents txtAdd2 As System.Windows.Forms.TextBox
	Public WithEvents cmdAddressSave As System.Windows.Forms.Button
	Public WithEvents cmdLookupZipCode As System.Windows.Forms.Button
	Public WithEvents txtAdd As System.Windows.Forms.TextBox
	Public WithEvents txtCity As System.Windows.Forms.TextBox
	Public WithEvents txtState As System.Windows.Forms.TextBox
	Public WithEvents txtZip As System.Windows.Forms.TextBox
	Public WithEvents cmdValid As System.Windows.Forms.Button
	Public WithEvents txtCorrectMessage As System.Windows.Forms.TextBox
	Public WithEvents cmdSetOptions As System.Windows.Forms.Button
	Public WithEvents cmdPrev As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdDeleteRecord As System.Windows.Forms.Button
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents lblCarrierRoute As System.Windows.Forms.Label
	Public WithEvents lblDP As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblZip4 As System.Windows.Forms.Label
	Public WithEvents Status As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmbState As System.Windows.Forms.ComboBox
	Public WithEvents txtCitySearch As System.Windows.Forms.TextBox
	Public WithEvents lstCity As System.Windows.Forms.ListBox
	Public WithEvents cmdSelectCity As System.Windows.Forms.Button
	Public WithEvents lblSearching As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents DisplayGrid As System.Windows.Forms.DataGridView
    Public WithEvents SSTab2 As System.Windows.Forms.TabControl
    Public WithEvents _SSTab2_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lstStreets As System.Windows.Forms.ListBox
    Public WithEvents cmdLookupStreets As System.Windows.Forms.Button
    Public WithEvents txtStreetSearch As System.Windows.Forms.TextBox
    Public WithEvents _SSTab2_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents lblRouteExplanation As System.Windows.Forms.Label
    Public WithEvents lblPOBox_explanation As System.Windows.Forms.Label
    Public WithEvents lblGD_explanation As System.Windows.Forms.Label
    Public WithEvents cmdListPOBoxes As System.Windows.Forms.Button
    Public WithEvents cmdListGD As System.Windows.Forms.Button
    Public WithEvents cmdListRoute As System.Windows.Forms.Button
    Public WithEvents _SSTab2_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents cmdLookupAlts As System.Windows.Forms.Button
    Public WithEvents txtSearchAlternates As System.Windows.Forms.TextBox
    Public WithEvents lstAltStreet As System.Windows.Forms.ListBox
        Friend WithEvents Column1 As DataGridViewTextBoxColumn
        Friend WithEvents Column2 As DataGridViewTextBoxColumn
        Friend WithEvents Column3 As DataGridViewTextBoxColumn
        Friend WithEvents Column5 As DataGridViewTextBoxColumn
        Friend WithEvents Column6 As DataGridViewTextBoxColumn
        Friend WithEvents Column4 As DataGridViewTextBoxColumn
        Public WithEvents cmdClose As Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdSetOptions = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.cmdRevert = New System.Windows.Forms.Button()
		Me.txtFirmName = New System.Windows.Forms.TextBox()
		Me.cmdClear = New System.Windows.Forms.Button()
		Me.txtAdd2 = New System.Windows.Forms.TextBox()
		Me.cmdAddressSave = New System.Windows.Forms.Button()
		Me.cmdLookupZipCode = New System.Windows.Forms.Button()
		Me.txtAdd = New System.Windows.Forms.TextBox()
		Me.txtCity = New System.Windows.Forms.TextBox()
		Me.txtState = New System.Windows.Forms.TextBox()
		Me.txtZip = New System.Windows.Forms.TextBox()
		Me.cmdValid = New System.Windows.Forms.Button()
		Me.txtCorrectMessage = New System.Windows.Forms.TextBox()
		Me.cmdPrev = New System.Windows.Forms.Button()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmdDeleteRecord = New System.Windows.Forms.Button()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.lblCarrierRoute = New System.Windows.Forms.Label()
		Me.lblDP = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblZip4 = New System.Windows.Forms.Label()
		Me.Status = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.cmbState = New System.Windows.Forms.ComboBox()
		Me.txtCitySearch = New System.Windows.Forms.TextBox()
		Me.lstCity = New System.Windows.Forms.ListBox()
		Me.cmdSelectCity = New System.Windows.Forms.Button()
		Me.SSTab2 = New System.Windows.Forms.TabControl()
		Me._SSTab2_TabPage0 = New System.Windows.Forms.TabPage()
		Me.lstStreets = New System.Windows.Forms.ListBox()
		Me.cmdLookupStreets = New System.Windows.Forms.Button()
		Me.txtStreetSearch = New System.Windows.Forms.TextBox()
		Me._SSTab2_TabPage1 = New System.Windows.Forms.TabPage()
		Me.lblRouteExplanation = New System.Windows.Forms.Label()
		Me.lblPOBox_explanation = New System.Windows.Forms.Label()
		Me.lblGD_explanation = New System.Windows.Forms.Label()
		Me.cmdListPOBoxes = New System.Windows.Forms.Button()
		Me.cmdListGD = New System.Windows.Forms.Button()
		Me.cmdListRoute = New System.Windows.Forms.Button()
		Me._SSTab2_TabPage2 = New System.Windows.Forms.TabPage()
		Me.cmdLookupAlts = New System.Windows.Forms.Button()
		Me.txtSearchAlternates = New System.Windows.Forms.TextBox()
		Me.lstAltStreet = New System.Windows.Forms.ListBox()
		Me.lblSearching = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.DisplayGrid = New System.Windows.Forms.DataGridView()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.SSTab2.SuspendLayout()
		Me._SSTab2_TabPage0.SuspendLayout()
		Me._SSTab2_TabPage1.SuspendLayout()
		Me._SSTab2_TabPage2.SuspendLayout()
		CType(Me.DisplayGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdSetOptions
		'
		Me.cmdSetOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSetOptions.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSetOptions.ForeColor = System.Drawing.Color.White
		Me.cmdSetOptions.Location = New System.Drawing.Point(639, 228)
		Me.cmdSetOptions.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdSetOptions.Name = "cmdSetOptions"
		Me.cmdSetOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSetOptions.Size = New System.Drawing.Size(160, 25)
		Me.cmdSetOptions.TabIndex = 13
		Me.cmdSetOptions.TabStop = False
		Me.cmdSetOptions.Text = "Correction &Options"
		Me.cmdSetOptions.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.White
		Me.Frame1.Controls.Add(Me.cmdRevert)
		Me.Frame1.Controls.Add(Me.txtFirmName)
		Me.Frame1.Controls.Add(Me.cmdClear)
		Me.Frame1.Controls.Add(Me.txtAdd2)
		Me.Frame1.Controls.Add(Me.cmdAddressSave)
		Me.Frame1.Controls.Add(Me.cmdLookupZipCode)
		Me.Frame1.Controls.Add(Me.txtAdd)
		Me.Frame1.Controls.Add(Me.txtCity)
		Me.Frame1.Controls.Add(Me.txtState)
		Me.Frame1.Controls.Add(Me.txtZip)
		Me.Frame1.Controls.Add(Me.cmdValid)
		Me.Frame1.Controls.Add(Me.txtCorrectMessage)
		Me.Frame1.Controls.Add(Me.cmdSetOptions)
		Me.Frame1.Controls.Add(Me.cmdPrev)
		Me.Frame1.Controls.Add(Me.cmdNext)
		Me.Frame1.Controls.Add(Me.cmdDeleteRecord)
		Me.Frame1.Controls.Add(Me.Label11)
		Me.Frame1.Controls.Add(Me.Label8)
		Me.Frame1.Controls.Add(Me.lblCarrierRoute)
		Me.Frame1.Controls.Add(Me.lblDP)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.lblZip4)
		Me.Frame1.Controls.Add(Me.Status)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label9)
		Me.Frame1.Controls.Add(Me.Label10)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(2, 3)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(809, 261)
		Me.Frame1.TabIndex = 40
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Quick Search"
		'
		'cmdRevert
		'
		Me.cmdRevert.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRevert.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRevert.Enabled = False
		Me.cmdRevert.ForeColor = System.Drawing.Color.White
		Me.cmdRevert.Location = New System.Drawing.Point(639, 170)
		Me.cmdRevert.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdRevert.Name = "cmdRevert"
		Me.cmdRevert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRevert.Size = New System.Drawing.Size(160, 25)
		Me.cmdRevert.TabIndex = 56
		Me.cmdRevert.Text = "Re&vert to Import"
		Me.cmdRevert.UseVisualStyleBackColor = False
		'
		'txtFirmName
		'
		Me.txtFirmName.AcceptsReturn = True
		Me.txtFirmName.BackColor = System.Drawing.SystemColors.Window
		Me.txtFirmName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFirmName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFirmName.Location = New System.Drawing.Point(107, 228)
		Me.txtFirmName.Margin = New System.Windows.Forms.Padding(4)
		Me.txtFirmName.MaxLength = 0
		Me.txtFirmName.Name = "txtFirmName"
		Me.txtFirmName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFirmName.Size = New System.Drawing.Size(243, 23)
		Me.txtFirmName.TabIndex = 5
		'
		'cmdClear
		'
		Me.cmdClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClear.ForeColor = System.Drawing.Color.White
		Me.cmdClear.Location = New System.Drawing.Point(639, 50)
		Me.cmdClear.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdClear.Name = "cmdClear"
		Me.cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClear.Size = New System.Drawing.Size(160, 25)
		Me.cmdClear.TabIndex = 12
		Me.cmdClear.TabStop = False
		Me.cmdClear.Text = "Cl&ear"
		Me.cmdClear.UseVisualStyleBackColor = False
		'
		'txtAdd2
		'
		Me.txtAdd2.AcceptsReturn = True
		Me.txtAdd2.BackColor = System.Drawing.SystemColors.Window
		Me.txtAdd2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAdd2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAdd2.Location = New System.Drawing.Point(107, 48)
		Me.txtAdd2.Margin = New System.Windows.Forms.Padding(4)
		Me.txtAdd2.MaxLength = 0
		Me.txtAdd2.Name = "txtAdd2"
		Me.txtAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAdd2.Size = New System.Drawing.Size(243, 23)
		Me.txtAdd2.TabIndex = 1
		'
		'cmdAddressSave
		'
		Me.cmdAddressSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdAddressSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAddressSave.Enabled = False
		Me.cmdAddressSave.ForeColor = System.Drawing.Color.White
		Me.cmdAddressSave.Location = New System.Drawing.Point(639, 110)
		Me.cmdAddressSave.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdAddressSave.Name = "cmdAddressSave"
		Me.cmdAddressSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAddressSave.Size = New System.Drawing.Size(160, 25)
		Me.cmdAddressSave.TabIndex = 8
		Me.cmdAddressSave.Text = "&Address Save"
		Me.cmdAddressSave.UseVisualStyleBackColor = False
		'
		'cmdLookupZipCode
		'
		Me.cmdLookupZipCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdLookupZipCode.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLookupZipCode.ForeColor = System.Drawing.Color.White
		Me.cmdLookupZipCode.Location = New System.Drawing.Point(358, 132)
		Me.cmdLookupZipCode.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdLookupZipCode.Name = "cmdLookupZipCode"
		Me.cmdLookupZipCode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLookupZipCode.Size = New System.Drawing.Size(113, 31)
		Me.cmdLookupZipCode.TabIndex = 7
		Me.cmdLookupZipCode.Text = "Search &Zipcode"
		Me.cmdLookupZipCode.UseVisualStyleBackColor = False
		'
		'txtAdd
		'
		Me.txtAdd.AcceptsReturn = True
		Me.txtAdd.BackColor = System.Drawing.SystemColors.Window
		Me.txtAdd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAdd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAdd.Location = New System.Drawing.Point(107, 18)
		Me.txtAdd.Margin = New System.Windows.Forms.Padding(4)
		Me.txtAdd.MaxLength = 0
		Me.txtAdd.Name = "txtAdd"
		Me.txtAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAdd.Size = New System.Drawing.Size(243, 23)
		Me.txtAdd.TabIndex = 0
		'
		'txtCity
		'
		Me.txtCity.AcceptsReturn = True
		Me.txtCity.BackColor = System.Drawing.SystemColors.Window
		Me.txtCity.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCity.Location = New System.Drawing.Point(107, 78)
		Me.txtCity.Margin = New System.Windows.Forms.Padding(4)
		Me.txtCity.MaxLength = 0
		Me.txtCity.Name = "txtCity"
		Me.txtCity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCity.Size = New System.Drawing.Size(243, 23)
		Me.txtCity.TabIndex = 2
		'
		'txtState
		'
		Me.txtState.AcceptsReturn = True
		Me.txtState.BackColor = System.Drawing.SystemColors.Window
		Me.txtState.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtState.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtState.Location = New System.Drawing.Point(107, 108)
		Me.txtState.Margin = New System.Windows.Forms.Padding(4)
		Me.txtState.MaxLength = 0
		Me.txtState.Name = "txtState"
		Me.txtState.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtState.Size = New System.Drawing.Size(84, 23)
		Me.txtState.TabIndex = 3
		'
		'txtZip
		'
		Me.txtZip.AcceptsReturn = True
		Me.txtZip.BackColor = System.Drawing.SystemColors.Window
		Me.txtZip.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtZip.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtZip.Location = New System.Drawing.Point(107, 138)
		Me.txtZip.Margin = New System.Windows.Forms.Padding(4)
		Me.txtZip.MaxLength = 0
		Me.txtZip.Name = "txtZip"
		Me.txtZip.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtZip.Size = New System.Drawing.Size(75, 23)
		Me.txtZip.TabIndex = 4
		'
		'cmdValid
		'
		Me.cmdValid.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdValid.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdValid.ForeColor = System.Drawing.Color.White
		Me.cmdValid.Location = New System.Drawing.Point(358, 14)
		Me.cmdValid.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdValid.Name = "cmdValid"
		Me.cmdValid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdValid.Size = New System.Drawing.Size(85, 31)
		Me.cmdValid.TabIndex = 6
		Me.cmdValid.Text = "&Correct"
		Me.cmdValid.UseVisualStyleBackColor = False
		'
		'txtCorrectMessage
		'
		Me.txtCorrectMessage.AcceptsReturn = True
		Me.txtCorrectMessage.BackColor = System.Drawing.SystemColors.Window
		Me.txtCorrectMessage.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCorrectMessage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCorrectMessage.Location = New System.Drawing.Point(358, 230)
		Me.txtCorrectMessage.Margin = New System.Windows.Forms.Padding(4)
		Me.txtCorrectMessage.MaxLength = 0
		Me.txtCorrectMessage.Name = "txtCorrectMessage"
		Me.txtCorrectMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCorrectMessage.Size = New System.Drawing.Size(223, 23)
		Me.txtCorrectMessage.TabIndex = 41
		Me.txtCorrectMessage.TabStop = False
		Me.txtCorrectMessage.Visible = False
		'
		'cmdPrev
		'
		Me.cmdPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrev.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrev.Enabled = False
		Me.cmdPrev.ForeColor = System.Drawing.Color.White
		Me.cmdPrev.Location = New System.Drawing.Point(471, 20)
		Me.cmdPrev.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdPrev.Name = "cmdPrev"
		Me.cmdPrev.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrev.Size = New System.Drawing.Size(160, 25)
		Me.cmdPrev.TabIndex = 11
		Me.cmdPrev.TabStop = False
		Me.cmdPrev.Text = "P&revious record"
		Me.cmdPrev.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.Enabled = False
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(639, 20)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(160, 25)
		Me.cmdNext.TabIndex = 10
		Me.cmdNext.TabStop = False
		Me.cmdNext.Text = "&Next record"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdDeleteRecord
		'
		Me.cmdDeleteRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdDeleteRecord.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDeleteRecord.Enabled = False
		Me.cmdDeleteRecord.ForeColor = System.Drawing.Color.White
		Me.cmdDeleteRecord.Location = New System.Drawing.Point(639, 137)
		Me.cmdDeleteRecord.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdDeleteRecord.Name = "cmdDeleteRecord"
		Me.cmdDeleteRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDeleteRecord.Size = New System.Drawing.Size(160, 25)
		Me.cmdDeleteRecord.TabIndex = 9
		Me.cmdDeleteRecord.TabStop = False
		Me.cmdDeleteRecord.Text = "&Delete record"
		Me.cmdDeleteRecord.UseVisualStyleBackColor = False
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.White
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(9, 170)
		Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(90, 21)
		Me.Label11.TabIndex = 55
		Me.Label11.Text = "Delivery Point"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.White
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(9, 200)
		Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(90, 21)
		Me.Label8.TabIndex = 54
		Me.Label8.Text = "Carrier Route"
		'
		'lblCarrierRoute
		'
		Me.lblCarrierRoute.BackColor = System.Drawing.Color.White
		Me.lblCarrierRoute.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCarrierRoute.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCarrierRoute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCarrierRoute.Location = New System.Drawing.Point(107, 200)
		Me.lblCarrierRoute.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblCarrierRoute.Name = "lblCarrierRoute"
		Me.lblCarrierRoute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCarrierRoute.Size = New System.Drawing.Size(48, 21)
		Me.lblCarrierRoute.TabIndex = 53
		'
		'lblDP
		'
		Me.lblDP.BackColor = System.Drawing.Color.White
		Me.lblDP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblDP.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDP.Location = New System.Drawing.Point(107, 170)
		Me.lblDP.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblDP.Name = "lblDP"
		Me.lblDP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDP.Size = New System.Drawing.Size(48, 21)
		Me.lblDP.TabIndex = 52
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.White
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(9, 230)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(90, 21)
		Me.Label6.TabIndex = 51
		Me.Label6.Text = "Firm"
		'
		'lblZip4
		'
		Me.lblZip4.BackColor = System.Drawing.Color.White
		Me.lblZip4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblZip4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblZip4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblZip4.Location = New System.Drawing.Point(191, 138)
		Me.lblZip4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblZip4.Name = "lblZip4"
		Me.lblZip4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblZip4.Size = New System.Drawing.Size(48, 23)
		Me.lblZip4.TabIndex = 49
		'
		'Status
		'
		Me.Status.BackColor = System.Drawing.Color.White
		Me.Status.Cursor = System.Windows.Forms.Cursors.Default
		Me.Status.ForeColor = System.Drawing.Color.Black
		Me.Status.Location = New System.Drawing.Point(358, 48)
		Me.Status.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Status.Name = "Status"
		Me.Status.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Status.Size = New System.Drawing.Size(223, 41)
		Me.Status.TabIndex = 48
		Me.Status.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.White
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(9, 80)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(90, 21)
		Me.Label2.TabIndex = 47
		Me.Label2.Text = "City"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.White
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(9, 110)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(90, 21)
		Me.Label3.TabIndex = 46
		Me.Label3.Text = "State"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.White
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(9, 140)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(90, 21)
		Me.Label4.TabIndex = 45
		Me.Label4.Text = "Zipcode"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(9, 20)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(90, 21)
		Me.Label1.TabIndex = 44
		Me.Label1.Text = "Address1"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(355, 210)
		Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(152, 21)
		Me.Label9.TabIndex = 43
		Me.Label9.Text = "Possible Problems"
		Me.Label9.Visible = False
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(9, 50)
		Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(90, 21)
		Me.Label10.TabIndex = 42
		Me.Label10.Text = "Address2"
		'
		'Frame2
		'
		Me.Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame2.BackColor = System.Drawing.Color.White
		Me.Frame2.Controls.Add(Me.cmbState)
		Me.Frame2.Controls.Add(Me.txtCitySearch)
		Me.Frame2.Controls.Add(Me.lstCity)
		Me.Frame2.Controls.Add(Me.cmdSelectCity)
		Me.Frame2.Controls.Add(Me.SSTab2)
		Me.Frame2.Controls.Add(Me.lblSearching)
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.Controls.Add(Me.Label7)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(819, 13)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(289, 509)
		Me.Frame2.TabIndex = 25
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Search"
		'
		'cmbState
		'
		Me.cmbState.BackColor = System.Drawing.SystemColors.Window
		Me.cmbState.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbState.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbState.Location = New System.Drawing.Point(75, 30)
		Me.cmbState.Margin = New System.Windows.Forms.Padding(4)
		Me.cmbState.Name = "cmbState"
		Me.cmbState.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbState.Size = New System.Drawing.Size(206, 24)
		Me.cmbState.TabIndex = 14
		'
		'txtCitySearch
		'
		Me.txtCitySearch.AcceptsReturn = True
		Me.txtCitySearch.BackColor = System.Drawing.SystemColors.Window
		Me.txtCitySearch.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCitySearch.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCitySearch.Location = New System.Drawing.Point(75, 59)
		Me.txtCitySearch.Margin = New System.Windows.Forms.Padding(4)
		Me.txtCitySearch.MaxLength = 0
		Me.txtCitySearch.Name = "txtCitySearch"
		Me.txtCitySearch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCitySearch.Size = New System.Drawing.Size(206, 23)
		Me.txtCitySearch.TabIndex = 15
		'
		'lstCity
		'
		Me.lstCity.BackColor = System.Drawing.SystemColors.Window
		Me.lstCity.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstCity.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstCity.ItemHeight = 16
		Me.lstCity.Location = New System.Drawing.Point(9, 89)
		Me.lstCity.Margin = New System.Windows.Forms.Padding(4)
		Me.lstCity.Name = "lstCity"
		Me.lstCity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstCity.Size = New System.Drawing.Size(271, 132)
		Me.lstCity.Sorted = True
		Me.lstCity.TabIndex = 16
		'
		'cmdSelectCity
		'
		Me.cmdSelectCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSelectCity.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectCity.ForeColor = System.Drawing.Color.White
		Me.cmdSelectCity.Location = New System.Drawing.Point(93, 226)
		Me.cmdSelectCity.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdSelectCity.Name = "cmdSelectCity"
		Me.cmdSelectCity.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectCity.Size = New System.Drawing.Size(85, 25)
		Me.cmdSelectCity.TabIndex = 17
		Me.cmdSelectCity.Text = "Select"
		Me.cmdSelectCity.UseVisualStyleBackColor = False
		'
		'SSTab2
		'
		Me.SSTab2.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
		Me.SSTab2.Controls.Add(Me._SSTab2_TabPage0)
		Me.SSTab2.Controls.Add(Me._SSTab2_TabPage1)
		Me.SSTab2.Controls.Add(Me._SSTab2_TabPage2)
		Me.SSTab2.ItemSize = New System.Drawing.Size(42, 18)
		Me.SSTab2.Location = New System.Drawing.Point(9, 271)
		Me.SSTab2.Margin = New System.Windows.Forms.Padding(4)
		Me.SSTab2.Name = "SSTab2"
		Me.SSTab2.SelectedIndex = 1
		Me.SSTab2.Size = New System.Drawing.Size(271, 231)
		Me.SSTab2.TabIndex = 18
		'
		'_SSTab2_TabPage0
		'
		Me._SSTab2_TabPage0.Controls.Add(Me.lstStreets)
		Me._SSTab2_TabPage0.Controls.Add(Me.cmdLookupStreets)
		Me._SSTab2_TabPage0.Controls.Add(Me.txtStreetSearch)
		Me._SSTab2_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._SSTab2_TabPage0.Margin = New System.Windows.Forms.Padding(4)
		Me._SSTab2_TabPage0.Name = "_SSTab2_TabPage0"
		Me._SSTab2_TabPage0.Size = New System.Drawing.Size(263, 205)
		Me._SSTab2_TabPage0.TabIndex = 0
		Me._SSTab2_TabPage0.Text = "Streets"
		'
		'lstStreets
		'
		Me.lstStreets.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
		Me.lstStreets.BackColor = System.Drawing.SystemColors.Window
		Me.lstStreets.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstStreets.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstStreets.ItemHeight = 16
		Me.lstStreets.Location = New System.Drawing.Point(4, 27)
		Me.lstStreets.Margin = New System.Windows.Forms.Padding(4)
		Me.lstStreets.Name = "lstStreets"
		Me.lstStreets.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstStreets.Size = New System.Drawing.Size(255, 132)
		Me.lstStreets.TabIndex = 20
		'
		'cmdLookupStreets
		'
		Me.cmdLookupStreets.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.cmdLookupStreets.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdLookupStreets.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLookupStreets.ForeColor = System.Drawing.Color.White
		Me.cmdLookupStreets.Location = New System.Drawing.Point(80, 167)
		Me.cmdLookupStreets.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdLookupStreets.Name = "cmdLookupStreets"
		Me.cmdLookupStreets.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLookupStreets.Size = New System.Drawing.Size(85, 25)
		Me.cmdLookupStreets.TabIndex = 21
		Me.cmdLookupStreets.Text = "Lookup"
		Me.cmdLookupStreets.UseVisualStyleBackColor = False
		'
		'txtStreetSearch
		'
		Me.txtStreetSearch.AcceptsReturn = True
		Me.txtStreetSearch.BackColor = System.Drawing.SystemColors.Window
		Me.txtStreetSearch.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtStreetSearch.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtStreetSearch.Location = New System.Drawing.Point(4, 4)
		Me.txtStreetSearch.Margin = New System.Windows.Forms.Padding(4)
		Me.txtStreetSearch.MaxLength = 0
		Me.txtStreetSearch.Name = "txtStreetSearch"
		Me.txtStreetSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtStreetSearch.Size = New System.Drawing.Size(255, 23)
		Me.txtStreetSearch.TabIndex = 19
		'
		'_SSTab2_TabPage1
		'
		Me._SSTab2_TabPage1.Controls.Add(Me.lblRouteExplanation)
		Me._SSTab2_TabPage1.Controls.Add(Me.lblPOBox_explanation)
		Me._SSTab2_TabPage1.Controls.Add(Me.lblGD_explanation)
		Me._SSTab2_TabPage1.Controls.Add(Me.cmdListPOBoxes)
		Me._SSTab2_TabPage1.Controls.Add(Me.cmdListGD)
		Me._SSTab2_TabPage1.Controls.Add(Me.cmdListRoute)
		Me._SSTab2_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._SSTab2_TabPage1.Margin = New System.Windows.Forms.Padding(4)
		Me._SSTab2_TabPage1.Name = "_SSTab2_TabPage1"
		Me._SSTab2_TabPage1.Size = New System.Drawing.Size(263, 205)
		Me._SSTab2_TabPage1.TabIndex = 1
		Me._SSTab2_TabPage1.Text = "GD/RR/PO Boxes"
		'
		'lblRouteExplanation
		'
		Me.lblRouteExplanation.BackColor = System.Drawing.SystemColors.Control
		Me.lblRouteExplanation.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRouteExplanation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRouteExplanation.Location = New System.Drawing.Point(6, 149)
		Me.lblRouteExplanation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblRouteExplanation.Name = "lblRouteExplanation"
		Me.lblRouteExplanation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRouteExplanation.Size = New System.Drawing.Size(253, 21)
		Me.lblRouteExplanation.TabIndex = 34
		Me.lblRouteExplanation.Text = "List all the Rural Routes in this city "
		'
		'lblPOBox_explanation
		'
		Me.lblPOBox_explanation.BackColor = System.Drawing.SystemColors.Control
		Me.lblPOBox_explanation.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPOBox_explanation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPOBox_explanation.Location = New System.Drawing.Point(6, 11)
		Me.lblPOBox_explanation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblPOBox_explanation.Name = "lblPOBox_explanation"
		Me.lblPOBox_explanation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPOBox_explanation.Size = New System.Drawing.Size(253, 19)
		Me.lblPOBox_explanation.TabIndex = 35
		Me.lblPOBox_explanation.Text = "List all the P.O. Boxes in this city"
		'
		'lblGD_explanation
		'
		Me.lblGD_explanation.BackColor = System.Drawing.SystemColors.Control
		Me.lblGD_explanation.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblGD_explanation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblGD_explanation.Location = New System.Drawing.Point(6, 69)
		Me.lblGD_explanation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblGD_explanation.Name = "lblGD_explanation"
		Me.lblGD_explanation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblGD_explanation.Size = New System.Drawing.Size(253, 34)
		Me.lblGD_explanation.TabIndex = 36
		Me.lblGD_explanation.Text = "List all the General Delivery sites in this city"
		Me.lblGD_explanation.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'cmdListPOBoxes
		'
		Me.cmdListPOBoxes.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdListPOBoxes.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdListPOBoxes.ForeColor = System.Drawing.Color.White
		Me.cmdListPOBoxes.Location = New System.Drawing.Point(9, 34)
		Me.cmdListPOBoxes.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdListPOBoxes.Name = "cmdListPOBoxes"
		Me.cmdListPOBoxes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdListPOBoxes.Size = New System.Drawing.Size(85, 25)
		Me.cmdListPOBoxes.TabIndex = 22
		Me.cmdListPOBoxes.Text = "PO Boxes"
		Me.cmdListPOBoxes.UseVisualStyleBackColor = False
		'
		'cmdListGD
		'
		Me.cmdListGD.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdListGD.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdListGD.ForeColor = System.Drawing.Color.White
		Me.cmdListGD.Location = New System.Drawing.Point(9, 107)
		Me.cmdListGD.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdListGD.Name = "cmdListGD"
		Me.cmdListGD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdListGD.Size = New System.Drawing.Size(85, 25)
		Me.cmdListGD.TabIndex = 23
		Me.cmdListGD.Text = "GD"
		Me.cmdListGD.UseVisualStyleBackColor = False
		'
		'cmdListRoute
		'
		Me.cmdListRoute.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdListRoute.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdListRoute.ForeColor = System.Drawing.Color.White
		Me.cmdListRoute.Location = New System.Drawing.Point(9, 174)
		Me.cmdListRoute.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdListRoute.Name = "cmdListRoute"
		Me.cmdListRoute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdListRoute.Size = New System.Drawing.Size(85, 25)
		Me.cmdListRoute.TabIndex = 24
		Me.cmdListRoute.Text = "Route"
		Me.cmdListRoute.UseVisualStyleBackColor = False
		'
		'_SSTab2_TabPage2
		'
		Me._SSTab2_TabPage2.Controls.Add(Me.cmdLookupAlts)
		Me._SSTab2_TabPage2.Controls.Add(Me.txtSearchAlternates)
		Me._SSTab2_TabPage2.Controls.Add(Me.lstAltStreet)
		Me._SSTab2_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._SSTab2_TabPage2.Margin = New System.Windows.Forms.Padding(4)
		Me._SSTab2_TabPage2.Name = "_SSTab2_TabPage2"
		Me._SSTab2_TabPage2.Size = New System.Drawing.Size(263, 205)
		Me._SSTab2_TabPage2.TabIndex = 2
		Me._SSTab2_TabPage2.Text = "Alternate Streets"
		'
		'cmdLookupAlts
		'
		Me.cmdLookupAlts.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdLookupAlts.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLookupAlts.ForeColor = System.Drawing.Color.White
		Me.cmdLookupAlts.Location = New System.Drawing.Point(174, 158)
		Me.cmdLookupAlts.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdLookupAlts.Name = "cmdLookupAlts"
		Me.cmdLookupAlts.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLookupAlts.Size = New System.Drawing.Size(85, 25)
		Me.cmdLookupAlts.TabIndex = 27
		Me.cmdLookupAlts.TabStop = False
		Me.cmdLookupAlts.Text = "Lookup"
		Me.cmdLookupAlts.UseVisualStyleBackColor = False
		Me.cmdLookupAlts.Visible = False
		'
		'txtSearchAlternates
		'
		Me.txtSearchAlternates.AcceptsReturn = True
		Me.txtSearchAlternates.BackColor = System.Drawing.SystemColors.Window
		Me.txtSearchAlternates.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSearchAlternates.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSearchAlternates.Location = New System.Drawing.Point(5, 159)
		Me.txtSearchAlternates.Margin = New System.Windows.Forms.Padding(4)
		Me.txtSearchAlternates.MaxLength = 0
		Me.txtSearchAlternates.Name = "txtSearchAlternates"
		Me.txtSearchAlternates.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSearchAlternates.Size = New System.Drawing.Size(161, 23)
		Me.txtSearchAlternates.TabIndex = 26
		Me.txtSearchAlternates.TabStop = False
		Me.txtSearchAlternates.Visible = False
		'
		'lstAltStreet
		'
		Me.lstAltStreet.ItemHeight = 16
		Me.lstAltStreet.Location = New System.Drawing.Point(4, 4)
		Me.lstAltStreet.Margin = New System.Windows.Forms.Padding(4)
		Me.lstAltStreet.Name = "lstAltStreet"
		Me.lstAltStreet.Size = New System.Drawing.Size(255, 148)
		Me.lstAltStreet.TabIndex = 31
		'
		'lblSearching
		'
		Me.lblSearching.BackColor = System.Drawing.Color.White
		Me.lblSearching.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSearching.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSearching.Location = New System.Drawing.Point(75, 10)
		Me.lblSearching.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblSearching.Name = "lblSearching"
		Me.lblSearching.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSearching.Size = New System.Drawing.Size(141, 21)
		Me.lblSearching.TabIndex = 39
		Me.lblSearching.Text = "SEARCHING......"
		Me.lblSearching.Visible = False
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.White
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(9, 30)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(66, 21)
		Me.Label5.TabIndex = 38
		Me.Label5.Text = "State"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.White
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(9, 59)
		Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(58, 21)
		Me.Label7.TabIndex = 37
		Me.Label7.Text = "City"
		'
		'DisplayGrid
		'
		Me.DisplayGrid.AllowUserToAddRows = False
		Me.DisplayGrid.AllowUserToDeleteRows = False
		Me.DisplayGrid.AllowUserToOrderColumns = True
		Me.DisplayGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.DisplayGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		Me.DisplayGrid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
		Me.DisplayGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column5, Me.Column6, Me.Column4})
		Me.DisplayGrid.Location = New System.Drawing.Point(2, 284)
		Me.DisplayGrid.Margin = New System.Windows.Forms.Padding(4)
		Me.DisplayGrid.MultiSelect = False
		Me.DisplayGrid.Name = "DisplayGrid"
		Me.DisplayGrid.ReadOnly = True
		Me.DisplayGrid.Size = New System.Drawing.Size(809, 270)
		Me.DisplayGrid.TabIndex = 50
		'
		'Column1
		'
		Me.Column1.HeaderText = "Street #"
		Me.Column1.Name = "Column1"
		Me.Column1.ReadOnly = True
		Me.Column1.Width = 80
		'
		'Column2
		'
		Me.Column2.HeaderText = "Suite #"
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		Me.Column2.Width = 74
		'
		'Column3
		'
		Me.Column3.HeaderText = "Name"
		Me.Column3.Name = "Column3"
		Me.Column3.ReadOnly = True
		Me.Column3.Width = 65
		'
		'Column5
		'
		Me.Column5.HeaderText = "ZIP"
		Me.Column5.Name = "Column5"
		Me.Column5.ReadOnly = True
		Me.Column5.Width = 50
		'
		'Column6
		'
		Me.Column6.HeaderText = "ZIP4"
		Me.Column6.Name = "Column6"
		Me.Column6.ReadOnly = True
		Me.Column6.Width = 57
		'
		'Column4
		'
		Me.Column4.HeaderText = "Building/Firm"
		Me.Column4.Name = "Column4"
		Me.Column4.ReadOnly = True
		Me.Column4.Width = 107
		'
		'cmdClose
		'
		Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.ForeColor = System.Drawing.Color.White
		Me.cmdClose.Location = New System.Drawing.Point(1010, 523)
		Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(85, 31)
		Me.cmdClose.TabIndex = 40
		Me.cmdClose.Text = "Close"
		Me.cmdClose.UseVisualStyleBackColor = False
		'
		'FormUSSearch
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(1113, 563)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.DisplayGrid)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MinimizeBox = False
		Me.Name = "FormUSSearch"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Address Look-Up"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.SSTab2.ResumeLayout(False)
		Me._SSTab2_TabPage0.ResumeLayout(False)
		Me._SSTab2_TabPage0.PerformLayout()
		Me._SSTab2_TabPage1.ResumeLayout(False)
		Me._SSTab2_TabPage2.ResumeLayout(False)
		Me._SSTab2_TabPage2.PerformLayout()
		CType(Me.DisplayGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
