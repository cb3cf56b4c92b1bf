<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCanCorrectionOptions2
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
    Public WithEvents HelpButton_Renamed As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdDone As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents chkMixedCaseStreetComponents As System.Windows.Forms.CheckBox
    Public WithEvents chkMinSERPRural As System.Windows.Forms.CheckBox
    Public WithEvents chkSpacePostalCode As System.Windows.Forms.CheckBox
    Public WithEvents chkUpdateValid As System.Windows.Forms.CheckBox
    Public WithEvents chkUpdateLVR As System.Windows.Forms.CheckBox
    Public WithEvents chkShortenStreet As System.Windows.Forms.CheckBox
    Public WithEvents chkWesternStyle As System.Windows.Forms.CheckBox
    Public WithEvents chkUseAccents As System.Windows.Forms.CheckBox
    Public WithEvents chkMachineable As System.Windows.Forms.CheckBox
    Public WithEvents chkLowerCase As System.Windows.Forms.CheckBox
    Friend WithEvents lblFormattingOptions As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents optForce1Line As System.Windows.Forms.RadioButton
    Public WithEvents opt2Line As System.Windows.Forms.RadioButton
    Public WithEvents optNoPreference As System.Windows.Forms.RadioButton
    Friend WithEvents lblAddressLineFormatting As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents optIndicator As System.Windows.Forms.RadioButton
    Public WithEvents optSelProv As System.Windows.Forms.RadioButton
    Public WithEvents optAllF As System.Windows.Forms.RadioButton
    Public WithEvents optAllE As System.Windows.Forms.RadioButton
    Public WithEvents optSelField As System.Windows.Forms.RadioButton
    Friend WithEvents lblLanguageOptions As System.Windows.Forms.Label
    Friend WithEvents dtpCorrectionDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents cmbShortenCityName As System.Windows.Forms.ComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCanCorrectionOptions2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpButton_Renamed = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdDone = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkStandardizeCity = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbShortenCityName = New System.Windows.Forms.ComboBox()
        Me.chkMixedCaseStreetComponents = New System.Windows.Forms.CheckBox()
        Me.chkMinSERPRural = New System.Windows.Forms.CheckBox()
        Me.chkSpacePostalCode = New System.Windows.Forms.CheckBox()
        Me.chkUpdateValid = New System.Windows.Forms.CheckBox()
        Me.chkUpdateLVR = New System.Windows.Forms.CheckBox()
        Me.chkShortenStreet = New System.Windows.Forms.CheckBox()
        Me.chkWesternStyle = New System.Windows.Forms.CheckBox()
        Me.chkUseAccents = New System.Windows.Forms.CheckBox()
        Me.chkMachineable = New System.Windows.Forms.CheckBox()
        Me.chkLowerCase = New System.Windows.Forms.CheckBox()
        Me.lblFormattingOptions = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.optForce1Line = New System.Windows.Forms.RadioButton()
        Me.opt2Line = New System.Windows.Forms.RadioButton()
        Me.optNoPreference = New System.Windows.Forms.RadioButton()
        Me.lblAddressLineFormatting = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.optIndicator = New System.Windows.Forms.RadioButton()
        Me.optSelProv = New System.Windows.Forms.RadioButton()
        Me.optAllF = New System.Windows.Forms.RadioButton()
        Me.optAllE = New System.Windows.Forms.RadioButton()
        Me.optSelField = New System.Windows.Forms.RadioButton()
        Me.lblLanguageOptions = New System.Windows.Forms.Label()
        Me.dtpCorrectionDate = New System.Windows.Forms.DateTimePicker()
        Me.chkClusterCorrection = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpButton_Renamed
        '
        Me.HelpButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton_Renamed.Image = CType(resources.GetObject("HelpButton_Renamed.Image"), System.Drawing.Image)
        Me.HelpButton_Renamed.Location = New System.Drawing.Point(642, 5)
        Me.HelpButton_Renamed.Name = "HelpButton_Renamed"
        Me.HelpButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton_Renamed.Size = New System.Drawing.Size(30, 31)
        Me.HelpButton_Renamed.TabIndex = 21
        Me.HelpButton_Renamed.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpButton_Renamed.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(573, 508)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(95, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdDone
        '
        Me.cmdDone.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDone.ForeColor = System.Drawing.Color.White
        Me.cmdDone.Location = New System.Drawing.Point(472, 508)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDone.Size = New System.Drawing.Size(95, 31)
        Me.cmdDone.TabIndex = 0
        Me.cmdDone.Text = "&Start"
        Me.cmdDone.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(170, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(170, 21)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Mailing Date : "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkStandardizeCity)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cmbShortenCityName)
        Me.Panel1.Controls.Add(Me.chkMixedCaseStreetComponents)
        Me.Panel1.Controls.Add(Me.chkMinSERPRural)
        Me.Panel1.Controls.Add(Me.chkSpacePostalCode)
        Me.Panel1.Controls.Add(Me.chkUpdateValid)
        Me.Panel1.Controls.Add(Me.chkUpdateLVR)
        Me.Panel1.Controls.Add(Me.chkShortenStreet)
        Me.Panel1.Controls.Add(Me.chkWesternStyle)
        Me.Panel1.Controls.Add(Me.chkUseAccents)
        Me.Panel1.Controls.Add(Me.chkMachineable)
        Me.Panel1.Controls.Add(Me.chkLowerCase)
        Me.Panel1.Controls.Add(Me.lblFormattingOptions)
        Me.Panel1.Location = New System.Drawing.Point(347, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(325, 413)
        Me.Panel1.TabIndex = 27
        '
        'chkStandardizeCity
        '
        Me.chkStandardizeCity.BackColor = System.Drawing.Color.White
        Me.chkStandardizeCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStandardizeCity.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStandardizeCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStandardizeCity.Location = New System.Drawing.Point(10, 385)
        Me.chkStandardizeCity.Name = "chkStandardizeCity"
        Me.chkStandardizeCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStandardizeCity.Size = New System.Drawing.Size(311, 21)
        Me.chkStandardizeCity.TabIndex = 40
        Me.chkStandardizeCity.Text = "Standardize City"
        Me.chkStandardizeCity.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 328)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 16)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "City Name Length"
        '
        'cmbShortenCityName
        '
        Me.cmbShortenCityName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbShortenCityName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbShortenCityName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShortenCityName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbShortenCityName.Location = New System.Drawing.Point(10, 350)
        Me.cmbShortenCityName.Name = "cmbShortenCityName"
        Me.cmbShortenCityName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbShortenCityName.Size = New System.Drawing.Size(304, 24)
        Me.cmbShortenCityName.TabIndex = 37
        '
        'chkMixedCaseStreetComponents
        '
        Me.chkMixedCaseStreetComponents.BackColor = System.Drawing.Color.White
        Me.chkMixedCaseStreetComponents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMixedCaseStreetComponents.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMixedCaseStreetComponents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMixedCaseStreetComponents.Location = New System.Drawing.Point(9, 288)
        Me.chkMixedCaseStreetComponents.Name = "chkMixedCaseStreetComponents"
        Me.chkMixedCaseStreetComponents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMixedCaseStreetComponents.Size = New System.Drawing.Size(311, 24)
        Me.chkMixedCaseStreetComponents.TabIndex = 36
        Me.chkMixedCaseStreetComponents.Text = "Mixed case address components"
        Me.chkMixedCaseStreetComponents.UseVisualStyleBackColor = False
        '
        'chkMinSERPRural
        '
        Me.chkMinSERPRural.BackColor = System.Drawing.Color.White
        Me.chkMinSERPRural.Checked = True
        Me.chkMinSERPRural.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMinSERPRural.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMinSERPRural.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMinSERPRural.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMinSERPRural.Location = New System.Drawing.Point(10, 232)
        Me.chkMinSERPRural.Name = "chkMinSERPRural"
        Me.chkMinSERPRural.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMinSERPRural.Size = New System.Drawing.Size(311, 21)
        Me.chkMinSERPRural.TabIndex = 35
        Me.chkMinSERPRural.Text = "Minimum SERP Rural Standards"
        Me.chkMinSERPRural.UseVisualStyleBackColor = False
        '
        'chkSpacePostalCode
        '
        Me.chkSpacePostalCode.BackColor = System.Drawing.Color.White
        Me.chkSpacePostalCode.Checked = True
        Me.chkSpacePostalCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSpacePostalCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSpacePostalCode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSpacePostalCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSpacePostalCode.Location = New System.Drawing.Point(10, 260)
        Me.chkSpacePostalCode.Name = "chkSpacePostalCode"
        Me.chkSpacePostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSpacePostalCode.Size = New System.Drawing.Size(311, 21)
        Me.chkSpacePostalCode.TabIndex = 34
        Me.chkSpacePostalCode.Text = "Space in Postal Code (OM)"
        Me.chkSpacePostalCode.UseVisualStyleBackColor = False
        '
        'chkUpdateValid
        '
        Me.chkUpdateValid.BackColor = System.Drawing.Color.White
        Me.chkUpdateValid.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdateValid.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUpdateValid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdateValid.Location = New System.Drawing.Point(10, 204)
        Me.chkUpdateValid.Name = "chkUpdateValid"
        Me.chkUpdateValid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdateValid.Size = New System.Drawing.Size(311, 21)
        Me.chkUpdateValid.TabIndex = 33
        Me.chkUpdateValid.Text = "Update Valids"
        Me.chkUpdateValid.UseVisualStyleBackColor = False
        '
        'chkUpdateLVR
        '
        Me.chkUpdateLVR.BackColor = System.Drawing.Color.White
        Me.chkUpdateLVR.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdateLVR.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUpdateLVR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdateLVR.Location = New System.Drawing.Point(10, 176)
        Me.chkUpdateLVR.Name = "chkUpdateLVR"
        Me.chkUpdateLVR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdateLVR.Size = New System.Drawing.Size(311, 21)
        Me.chkUpdateLVR.TabIndex = 32
        Me.chkUpdateLVR.Text = "Update LVR"
        Me.chkUpdateLVR.UseVisualStyleBackColor = False
        '
        'chkShortenStreet
        '
        Me.chkShortenStreet.BackColor = System.Drawing.Color.White
        Me.chkShortenStreet.Checked = True
        Me.chkShortenStreet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShortenStreet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShortenStreet.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShortenStreet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShortenStreet.Location = New System.Drawing.Point(10, 148)
        Me.chkShortenStreet.Name = "chkShortenStreet"
        Me.chkShortenStreet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShortenStreet.Size = New System.Drawing.Size(311, 21)
        Me.chkShortenStreet.TabIndex = 31
        Me.chkShortenStreet.Text = "Shorten Address"
        Me.chkShortenStreet.UseVisualStyleBackColor = False
        '
        'chkWesternStyle
        '
        Me.chkWesternStyle.BackColor = System.Drawing.Color.White
        Me.chkWesternStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWesternStyle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWesternStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWesternStyle.Location = New System.Drawing.Point(10, 120)
        Me.chkWesternStyle.Name = "chkWesternStyle"
        Me.chkWesternStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWesternStyle.Size = New System.Drawing.Size(311, 21)
        Me.chkWesternStyle.TabIndex = 30
        Me.chkWesternStyle.Text = "Western Style"
        Me.chkWesternStyle.UseVisualStyleBackColor = False
        '
        'chkUseAccents
        '
        Me.chkUseAccents.BackColor = System.Drawing.Color.White
        Me.chkUseAccents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseAccents.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseAccents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseAccents.Location = New System.Drawing.Point(10, 92)
        Me.chkUseAccents.Name = "chkUseAccents"
        Me.chkUseAccents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseAccents.Size = New System.Drawing.Size(311, 21)
        Me.chkUseAccents.TabIndex = 29
        Me.chkUseAccents.Text = "Use Accents"
        Me.chkUseAccents.UseVisualStyleBackColor = False
        '
        'chkMachineable
        '
        Me.chkMachineable.BackColor = System.Drawing.Color.White
        Me.chkMachineable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMachineable.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMachineable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMachineable.Location = New System.Drawing.Point(10, 36)
        Me.chkMachineable.Name = "chkMachineable"
        Me.chkMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMachineable.Size = New System.Drawing.Size(311, 21)
        Me.chkMachineable.TabIndex = 10
        Me.chkMachineable.Text = "Machineable"
        Me.chkMachineable.UseVisualStyleBackColor = False
        '
        'chkLowerCase
        '
        Me.chkLowerCase.BackColor = System.Drawing.Color.White
        Me.chkLowerCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLowerCase.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLowerCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLowerCase.Location = New System.Drawing.Point(10, 64)
        Me.chkLowerCase.Name = "chkLowerCase"
        Me.chkLowerCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLowerCase.Size = New System.Drawing.Size(311, 21)
        Me.chkLowerCase.TabIndex = 11
        Me.chkLowerCase.Text = "Upper/Lower Case"
        Me.chkLowerCase.UseVisualStyleBackColor = False
        '
        'lblFormattingOptions
        '
        Me.lblFormattingOptions.AutoSize = True
        Me.lblFormattingOptions.BackColor = System.Drawing.Color.White
        Me.lblFormattingOptions.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormattingOptions.Location = New System.Drawing.Point(5, 7)
        Me.lblFormattingOptions.Name = "lblFormattingOptions"
        Me.lblFormattingOptions.Size = New System.Drawing.Size(216, 25)
        Me.lblFormattingOptions.TabIndex = 0
        Me.lblFormattingOptions.Text = "Formatting Options"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.optForce1Line)
        Me.Panel2.Controls.Add(Me.opt2Line)
        Me.Panel2.Controls.Add(Me.optNoPreference)
        Me.Panel2.Controls.Add(Me.lblAddressLineFormatting)
        Me.Panel2.Location = New System.Drawing.Point(14, 43)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(325, 145)
        Me.Panel2.TabIndex = 28
        '
        'optForce1Line
        '
        Me.optForce1Line.BackColor = System.Drawing.Color.White
        Me.optForce1Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.optForce1Line.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optForce1Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optForce1Line.Location = New System.Drawing.Point(9, 112)
        Me.optForce1Line.Name = "optForce1Line"
        Me.optForce1Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optForce1Line.Size = New System.Drawing.Size(207, 21)
        Me.optForce1Line.TabIndex = 28
        Me.optForce1Line.TabStop = True
        Me.optForce1Line.Text = "Force 1 Line"
        Me.optForce1Line.UseVisualStyleBackColor = False
        '
        'opt2Line
        '
        Me.opt2Line.BackColor = System.Drawing.Color.White
        Me.opt2Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt2Line.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt2Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt2Line.Location = New System.Drawing.Point(9, 83)
        Me.opt2Line.Name = "opt2Line"
        Me.opt2Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt2Line.Size = New System.Drawing.Size(170, 19)
        Me.opt2Line.TabIndex = 27
        Me.opt2Line.TabStop = True
        Me.opt2Line.Text = "Prefer 2 Line"
        Me.opt2Line.UseVisualStyleBackColor = False
        '
        'optNoPreference
        '
        Me.optNoPreference.BackColor = System.Drawing.Color.White
        Me.optNoPreference.Checked = True
        Me.optNoPreference.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNoPreference.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNoPreference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNoPreference.Location = New System.Drawing.Point(9, 53)
        Me.optNoPreference.Name = "optNoPreference"
        Me.optNoPreference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNoPreference.Size = New System.Drawing.Size(226, 21)
        Me.optNoPreference.TabIndex = 26
        Me.optNoPreference.TabStop = True
        Me.optNoPreference.Text = "No Preference"
        Me.optNoPreference.UseVisualStyleBackColor = False
        '
        'lblAddressLineFormatting
        '
        Me.lblAddressLineFormatting.AutoSize = True
        Me.lblAddressLineFormatting.BackColor = System.Drawing.Color.White
        Me.lblAddressLineFormatting.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddressLineFormatting.Location = New System.Drawing.Point(3, 8)
        Me.lblAddressLineFormatting.Name = "lblAddressLineFormatting"
        Me.lblAddressLineFormatting.Size = New System.Drawing.Size(267, 25)
        Me.lblAddressLineFormatting.TabIndex = 1
        Me.lblAddressLineFormatting.Text = "Address Line Formatting"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.optIndicator)
        Me.Panel3.Controls.Add(Me.optSelProv)
        Me.Panel3.Controls.Add(Me.optAllF)
        Me.Panel3.Controls.Add(Me.optAllE)
        Me.Panel3.Controls.Add(Me.optSelField)
        Me.Panel3.Controls.Add(Me.lblLanguageOptions)
        Me.Panel3.Location = New System.Drawing.Point(14, 200)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(325, 208)
        Me.Panel3.TabIndex = 30
        '
        'optIndicator
        '
        Me.optIndicator.BackColor = System.Drawing.Color.White
        Me.optIndicator.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIndicator.Enabled = False
        Me.optIndicator.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIndicator.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIndicator.Location = New System.Drawing.Point(12, 177)
        Me.optIndicator.Name = "optIndicator"
        Me.optIndicator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIndicator.Size = New System.Drawing.Size(176, 21)
        Me.optIndicator.TabIndex = 12
        Me.optIndicator.TabStop = True
        Me.optIndicator.Text = "Language Indicator"
        Me.optIndicator.UseVisualStyleBackColor = False
        '
        'optSelProv
        '
        Me.optSelProv.BackColor = System.Drawing.Color.White
        Me.optSelProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSelProv.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelProv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelProv.Location = New System.Drawing.Point(12, 147)
        Me.optSelProv.Name = "optSelProv"
        Me.optSelProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSelProv.Size = New System.Drawing.Size(177, 21)
        Me.optSelProv.TabIndex = 11
        Me.optSelProv.TabStop = True
        Me.optSelProv.Text = "Language by Province"
        Me.optSelProv.UseVisualStyleBackColor = False
        '
        'optAllF
        '
        Me.optAllF.BackColor = System.Drawing.Color.White
        Me.optAllF.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAllF.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAllF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAllF.Location = New System.Drawing.Point(12, 115)
        Me.optAllF.Name = "optAllF"
        Me.optAllF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAllF.Size = New System.Drawing.Size(177, 21)
        Me.optAllF.TabIndex = 10
        Me.optAllF.TabStop = True
        Me.optAllF.Text = "All French"
        Me.optAllF.UseVisualStyleBackColor = False
        '
        'optAllE
        '
        Me.optAllE.BackColor = System.Drawing.Color.White
        Me.optAllE.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAllE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAllE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAllE.Location = New System.Drawing.Point(12, 85)
        Me.optAllE.Name = "optAllE"
        Me.optAllE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAllE.Size = New System.Drawing.Size(177, 21)
        Me.optAllE.TabIndex = 9
        Me.optAllE.TabStop = True
        Me.optAllE.Text = "All English"
        Me.optAllE.UseVisualStyleBackColor = False
        '
        'optSelField
        '
        Me.optSelField.BackColor = System.Drawing.Color.White
        Me.optSelField.Checked = True
        Me.optSelField.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSelField.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelField.Location = New System.Drawing.Point(12, 54)
        Me.optSelField.Name = "optSelField"
        Me.optSelField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSelField.Size = New System.Drawing.Size(177, 21)
        Me.optSelField.TabIndex = 8
        Me.optSelField.TabStop = True
        Me.optSelField.Text = "Automatic"
        Me.optSelField.UseVisualStyleBackColor = False
        '
        'lblLanguageOptions
        '
        Me.lblLanguageOptions.AutoSize = True
        Me.lblLanguageOptions.BackColor = System.Drawing.Color.White
        Me.lblLanguageOptions.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLanguageOptions.Location = New System.Drawing.Point(3, 8)
        Me.lblLanguageOptions.Name = "lblLanguageOptions"
        Me.lblLanguageOptions.Size = New System.Drawing.Size(201, 25)
        Me.lblLanguageOptions.TabIndex = 1
        Me.lblLanguageOptions.Text = "Language Options"
        '
        'dtpCorrectionDate
        '
        Me.dtpCorrectionDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpCorrectionDate.CustomFormat = "MMMM dd, yyyy"
        Me.dtpCorrectionDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCorrectionDate.Location = New System.Drawing.Point(347, 10)
        Me.dtpCorrectionDate.Name = "dtpCorrectionDate"
        Me.dtpCorrectionDate.Size = New System.Drawing.Size(190, 23)
        Me.dtpCorrectionDate.TabIndex = 32
        '
        'chkClusterCorrection
        '
        Me.chkClusterCorrection.AutoSize = True
        Me.chkClusterCorrection.Enabled = False
        Me.chkClusterCorrection.Location = New System.Drawing.Point(357, 471)
        Me.chkClusterCorrection.Name = "chkClusterCorrection"
        Me.chkClusterCorrection.Size = New System.Drawing.Size(168, 20)
        Me.chkClusterCorrection.TabIndex = 33
        Me.chkClusterCorrection.Text = "Use Advanced Threading"
        Me.chkClusterCorrection.UseVisualStyleBackColor = True
        '
        'FormCanCorrectionOptions2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(686, 545)
        Me.Controls.Add(Me.chkClusterCorrection)
        Me.Controls.Add(Me.dtpCorrectionDate)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.HelpButton_Renamed)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCanCorrectionOptions2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Correction Options"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkClusterCorrection As System.Windows.Forms.CheckBox
    Public WithEvents chkStandardizeCity As System.Windows.Forms.CheckBox
#End Region
End Class
