<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormAddNewField
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(Disposing As Boolean)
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
    Public WithEvents cmdSelectFields As System.Windows.Forms.Button
    Public WithEvents chkCombineFields As System.Windows.Forms.CheckBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents txtNumericValue As System.Windows.Forms.TextBox
    Public WithEvents lblNumericValue As System.Windows.Forms.Label
    Public WithEvents FramDefaultValueNumeric As System.Windows.Forms.GroupBox
    Public WithEvents chkUseNow As System.Windows.Forms.CheckBox
    Public WithEvents chkUsedefault As System.Windows.Forms.CheckBox
    Public WithEvents DTPickerDefaultValue As System.Windows.Forms.DateTimePicker
    Public WithEvents lblDataValue As System.Windows.Forms.Label
    Public WithEvents FrameDefaultValueDate As System.Windows.Forms.GroupBox
    Public WithEvents optFalse As System.Windows.Forms.RadioButton
    Public WithEvents optTrue As System.Windows.Forms.RadioButton
    Public WithEvents optNone As System.Windows.Forms.RadioButton
    Public WithEvents FrameDefaultValueBoolean As System.Windows.Forms.GroupBox
    Public WithEvents chkQuickCity As System.Windows.Forms.CheckBox
    Public WithEvents txtDefaultSize As System.Windows.Forms.TextBox
    Public WithEvents txtDefaultValue As System.Windows.Forms.TextBox
    Public WithEvents lblSize As System.Windows.Forms.Label
    Public WithEvents lblValue As System.Windows.Forms.Label
    Public WithEvents framFieldTypeText As System.Windows.Forms.GroupBox
    Public WithEvents cmbFieldTypes As System.Windows.Forms.ComboBox
    Public WithEvents txtFieldName As System.Windows.Forms.TextBox
    Public WithEvents chkUpdateCurrentRecs As System.Windows.Forms.CheckBox
    Public WithEvents lblWarning As System.Windows.Forms.Label
    Public WithEvents lblFieldType As System.Windows.Forms.Label
    Public WithEvents lblFieldName As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FormAddNewField))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdSelectFields = New System.Windows.Forms.Button()
        Me.chkCombineFields = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.FramDefaultValueNumeric = New System.Windows.Forms.GroupBox()
        Me.txtNumericValue = New System.Windows.Forms.TextBox()
        Me.lblNumericValue = New System.Windows.Forms.Label()
        Me.FrameDefaultValueDate = New System.Windows.Forms.GroupBox()
        Me.chkUseNow = New System.Windows.Forms.CheckBox()
        Me.chkUsedefault = New System.Windows.Forms.CheckBox()
        Me.DTPickerDefaultValue = New System.Windows.Forms.DateTimePicker()
        Me.lblDataValue = New System.Windows.Forms.Label()
        Me.FrameDefaultValueBoolean = New System.Windows.Forms.GroupBox()
        Me.optFalse = New System.Windows.Forms.RadioButton()
        Me.optTrue = New System.Windows.Forms.RadioButton()
        Me.optNone = New System.Windows.Forms.RadioButton()
        Me.framFieldTypeText = New System.Windows.Forms.GroupBox()
        Me.chkQuickCity = New System.Windows.Forms.CheckBox()
        Me.txtDefaultSize = New System.Windows.Forms.TextBox()
        Me.txtDefaultValue = New System.Windows.Forms.TextBox()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.cmbFieldTypes = New System.Windows.Forms.ComboBox()
        Me.txtFieldName = New System.Windows.Forms.TextBox()
        Me.chkUpdateCurrentRecs = New System.Windows.Forms.CheckBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.lblFieldType = New System.Windows.Forms.Label()
        Me.lblFieldName = New System.Windows.Forms.Label()
        Me.FramDefaultValueNumeric.SuspendLayout()
        Me.FrameDefaultValueDate.SuspendLayout()
        Me.FrameDefaultValueBoolean.SuspendLayout()
        Me.framFieldTypeText.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSelectFields
        '
        Me.cmdSelectFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSelectFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectFields.ForeColor = System.Drawing.Color.White
        Me.cmdSelectFields.Location = New System.Drawing.Point(196, 101)
        Me.cmdSelectFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectFields.Name = "cmdSelectFields"
        Me.cmdSelectFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectFields.Size = New System.Drawing.Size(122, 28)
        Me.cmdSelectFields.TabIndex = 25
        Me.cmdSelectFields.Text = "Select Fields"
        Me.cmdSelectFields.UseVisualStyleBackColor = False
        Me.cmdSelectFields.Visible = False
        '
        'chkCombineFields
        '
        Me.chkCombineFields.BackColor = System.Drawing.Color.White
        Me.chkCombineFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCombineFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCombineFields.Location = New System.Drawing.Point(9, 108)
        Me.chkCombineFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCombineFields.Name = "chkCombineFields"
        Me.chkCombineFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCombineFields.Size = New System.Drawing.Size(216, 21)
        Me.chkCombineFields.TabIndex = 24
        Me.chkCombineFields.Text = "Combine Current Fields"
        Me.chkCombineFields.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(215, 286)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(104, 31)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.ForeColor = System.Drawing.Color.White
        Me.cmdAdd.Location = New System.Drawing.Point(103, 286)
        Me.cmdAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(104, 31)
        Me.cmdAdd.TabIndex = 16
        Me.cmdAdd.Text = "&Add Field"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'FramDefaultValueNumeric
        '
        Me.FramDefaultValueNumeric.BackColor = System.Drawing.Color.White
        Me.FramDefaultValueNumeric.Controls.Add(Me.txtNumericValue)
        Me.FramDefaultValueNumeric.Controls.Add(Me.lblNumericValue)
        Me.FramDefaultValueNumeric.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramDefaultValueNumeric.Location = New System.Drawing.Point(420, 236)
        Me.FramDefaultValueNumeric.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FramDefaultValueNumeric.Name = "FramDefaultValueNumeric"
        Me.FramDefaultValueNumeric.Padding = New System.Windows.Forms.Padding(0)
        Me.FramDefaultValueNumeric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramDefaultValueNumeric.Size = New System.Drawing.Size(309, 90)
        Me.FramDefaultValueNumeric.TabIndex = 12
        Me.FramDefaultValueNumeric.TabStop = False
        Me.FramDefaultValueNumeric.Text = "Default Value"
        '
        'txtNumericValue
        '
        Me.txtNumericValue.AcceptsReturn = True
        Me.txtNumericValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumericValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumericValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNumericValue.Location = New System.Drawing.Point(84, 20)
        Me.txtNumericValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNumericValue.MaxLength = 0
        Me.txtNumericValue.Name = "txtNumericValue"
        Me.txtNumericValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNumericValue.Size = New System.Drawing.Size(214, 23)
        Me.txtNumericValue.TabIndex = 14
        '
        'lblNumericValue
        '
        Me.lblNumericValue.BackColor = System.Drawing.Color.White
        Me.lblNumericValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumericValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumericValue.Location = New System.Drawing.Point(12, 16)
        Me.lblNumericValue.Name = "lblNumericValue"
        Me.lblNumericValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumericValue.Size = New System.Drawing.Size(66, 31)
        Me.lblNumericValue.TabIndex = 13
        Me.lblNumericValue.Text = "Value"
        Me.lblNumericValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameDefaultValueDate
        '
        Me.FrameDefaultValueDate.BackColor = System.Drawing.Color.White
        Me.FrameDefaultValueDate.Controls.Add(Me.chkUseNow)
        Me.FrameDefaultValueDate.Controls.Add(Me.chkUsedefault)
        Me.FrameDefaultValueDate.Controls.Add(Me.DTPickerDefaultValue)
        Me.FrameDefaultValueDate.Controls.Add(Me.lblDataValue)
        Me.FrameDefaultValueDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDefaultValueDate.Location = New System.Drawing.Point(420, 128)
        Me.FrameDefaultValueDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameDefaultValueDate.Name = "FrameDefaultValueDate"
        Me.FrameDefaultValueDate.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDefaultValueDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDefaultValueDate.Size = New System.Drawing.Size(309, 90)
        Me.FrameDefaultValueDate.TabIndex = 7
        Me.FrameDefaultValueDate.TabStop = False
        Me.FrameDefaultValueDate.Text = "Default Value"
        '
        'chkUseNow
        '
        Me.chkUseNow.BackColor = System.Drawing.Color.White
        Me.chkUseNow.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseNow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseNow.Location = New System.Drawing.Point(56, 59)
        Me.chkUseNow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUseNow.Name = "chkUseNow"
        Me.chkUseNow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseNow.Size = New System.Drawing.Size(94, 21)
        Me.chkUseNow.TabIndex = 23
        Me.chkUseNow.Text = "Now"
        Me.chkUseNow.UseVisualStyleBackColor = False
        '
        'chkUsedefault
        '
        Me.chkUsedefault.BackColor = System.Drawing.Color.White
        Me.chkUsedefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUsedefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUsedefault.Location = New System.Drawing.Point(195, 59)
        Me.chkUsedefault.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUsedefault.Name = "chkUsedefault"
        Me.chkUsedefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUsedefault.Size = New System.Drawing.Size(104, 21)
        Me.chkUsedefault.TabIndex = 21
        Me.chkUsedefault.Text = "Use Default"
        Me.chkUsedefault.UseVisualStyleBackColor = False
        '
        'DTPickerDefaultValue
        '
        Me.DTPickerDefaultValue.CustomFormat = "dddd MMM dd, yyyy"
        Me.DTPickerDefaultValue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPickerDefaultValue.Location = New System.Drawing.Point(84, 20)
        Me.DTPickerDefaultValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DTPickerDefaultValue.Name = "DTPickerDefaultValue"
        Me.DTPickerDefaultValue.Size = New System.Drawing.Size(214, 23)
        Me.DTPickerDefaultValue.TabIndex = 8
        '
        'lblDataValue
        '
        Me.lblDataValue.BackColor = System.Drawing.Color.White
        Me.lblDataValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDataValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDataValue.Location = New System.Drawing.Point(12, 16)
        Me.lblDataValue.Name = "lblDataValue"
        Me.lblDataValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDataValue.Size = New System.Drawing.Size(66, 31)
        Me.lblDataValue.TabIndex = 15
        Me.lblDataValue.Text = "Value"
        Me.lblDataValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameDefaultValueBoolean
        '
        Me.FrameDefaultValueBoolean.BackColor = System.Drawing.Color.White
        Me.FrameDefaultValueBoolean.Controls.Add(Me.optFalse)
        Me.FrameDefaultValueBoolean.Controls.Add(Me.optTrue)
        Me.FrameDefaultValueBoolean.Controls.Add(Me.optNone)
        Me.FrameDefaultValueBoolean.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDefaultValueBoolean.Location = New System.Drawing.Point(420, 20)
        Me.FrameDefaultValueBoolean.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameDefaultValueBoolean.Name = "FrameDefaultValueBoolean"
        Me.FrameDefaultValueBoolean.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDefaultValueBoolean.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDefaultValueBoolean.Size = New System.Drawing.Size(309, 90)
        Me.FrameDefaultValueBoolean.TabIndex = 6
        Me.FrameDefaultValueBoolean.TabStop = False
        Me.FrameDefaultValueBoolean.Text = "Default Value"
        '
        'optFalse
        '
        Me.optFalse.BackColor = System.Drawing.Color.White
        Me.optFalse.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFalse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFalse.Location = New System.Drawing.Point(205, 39)
        Me.optFalse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optFalse.Name = "optFalse"
        Me.optFalse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFalse.Size = New System.Drawing.Size(94, 21)
        Me.optFalse.TabIndex = 20
        Me.optFalse.TabStop = True
        Me.optFalse.Text = "False"
        Me.optFalse.UseVisualStyleBackColor = False
        '
        'optTrue
        '
        Me.optTrue.BackColor = System.Drawing.Color.White
        Me.optTrue.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTrue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTrue.Location = New System.Drawing.Point(112, 39)
        Me.optTrue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optTrue.Name = "optTrue"
        Me.optTrue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTrue.Size = New System.Drawing.Size(94, 21)
        Me.optTrue.TabIndex = 19
        Me.optTrue.TabStop = True
        Me.optTrue.Text = "True"
        Me.optTrue.UseVisualStyleBackColor = False
        '
        'optNone
        '
        Me.optNone.BackColor = System.Drawing.Color.White
        Me.optNone.Checked = True
        Me.optNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNone.Location = New System.Drawing.Point(9, 39)
        Me.optNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNone.Name = "optNone"
        Me.optNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNone.Size = New System.Drawing.Size(66, 21)
        Me.optNone.TabIndex = 18
        Me.optNone.TabStop = True
        Me.optNone.Text = "None"
        Me.optNone.UseVisualStyleBackColor = False
        '
        'framFieldTypeText
        '
        Me.framFieldTypeText.BackColor = System.Drawing.Color.White
        Me.framFieldTypeText.Controls.Add(Me.chkQuickCity)
        Me.framFieldTypeText.Controls.Add(Me.txtDefaultSize)
        Me.framFieldTypeText.Controls.Add(Me.txtDefaultValue)
        Me.framFieldTypeText.Controls.Add(Me.lblSize)
        Me.framFieldTypeText.Controls.Add(Me.lblValue)
        Me.framFieldTypeText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framFieldTypeText.Location = New System.Drawing.Point(9, 128)
        Me.framFieldTypeText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.framFieldTypeText.Name = "framFieldTypeText"
        Me.framFieldTypeText.Padding = New System.Windows.Forms.Padding(0)
        Me.framFieldTypeText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framFieldTypeText.Size = New System.Drawing.Size(309, 100)
        Me.framFieldTypeText.TabIndex = 4
        Me.framFieldTypeText.TabStop = False
        Me.framFieldTypeText.Text = "Default Value"
        '
        'chkQuickCity
        '
        Me.chkQuickCity.BackColor = System.Drawing.Color.White
        Me.chkQuickCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQuickCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuickCity.Location = New System.Drawing.Point(26, 46)
        Me.chkQuickCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkQuickCity.Name = "chkQuickCity"
        Me.chkQuickCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQuickCity.Size = New System.Drawing.Size(272, 21)
        Me.chkQuickCity.TabIndex = 27
        Me.chkQuickCity.Text = "Quick ""City Prov  PC"""
        Me.chkQuickCity.UseVisualStyleBackColor = False
        Me.chkQuickCity.Visible = False
        '
        'txtDefaultSize
        '
        Me.txtDefaultSize.AcceptsReturn = True
        Me.txtDefaultSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtDefaultSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDefaultSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDefaultSize.Location = New System.Drawing.Point(84, 69)
        Me.txtDefaultSize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDefaultSize.MaxLength = 0
        Me.txtDefaultSize.Name = "txtDefaultSize"
        Me.txtDefaultSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDefaultSize.Size = New System.Drawing.Size(75, 23)
        Me.txtDefaultSize.TabIndex = 10
        Me.txtDefaultSize.Text = "255"
        '
        'txtDefaultValue
        '
        Me.txtDefaultValue.AcceptsReturn = True
        Me.txtDefaultValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtDefaultValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDefaultValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDefaultValue.Location = New System.Drawing.Point(84, 20)
        Me.txtDefaultValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDefaultValue.MaxLength = 0
        Me.txtDefaultValue.Name = "txtDefaultValue"
        Me.txtDefaultValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDefaultValue.Size = New System.Drawing.Size(214, 23)
        Me.txtDefaultValue.TabIndex = 5
        '
        'lblSize
        '
        Me.lblSize.BackColor = System.Drawing.Color.White
        Me.lblSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSize.Location = New System.Drawing.Point(28, 69)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSize.Size = New System.Drawing.Size(66, 21)
        Me.lblSize.TabIndex = 11
        Me.lblSize.Text = "Size"
        '
        'lblValue
        '
        Me.lblValue.BackColor = System.Drawing.Color.White
        Me.lblValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValue.Location = New System.Drawing.Point(12, 16)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblValue.Size = New System.Drawing.Size(66, 31)
        Me.lblValue.TabIndex = 9
        Me.lblValue.Text = "Value"
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbFieldTypes
        '
        Me.cmbFieldTypes.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFieldTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFieldTypes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFieldTypes.Location = New System.Drawing.Point(103, 69)
        Me.cmbFieldTypes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbFieldTypes.Name = "cmbFieldTypes"
        Me.cmbFieldTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFieldTypes.Size = New System.Drawing.Size(215, 24)
        Me.cmbFieldTypes.TabIndex = 2
        '
        'txtFieldName
        '
        Me.txtFieldName.AcceptsReturn = True
        Me.txtFieldName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFieldName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFieldName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFieldName.Location = New System.Drawing.Point(103, 30)
        Me.txtFieldName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFieldName.MaxLength = 0
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFieldName.Size = New System.Drawing.Size(215, 23)
        Me.txtFieldName.TabIndex = 1
        '
        'chkUpdateCurrentRecs
        '
        Me.chkUpdateCurrentRecs.BackColor = System.Drawing.Color.White
        Me.chkUpdateCurrentRecs.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdateCurrentRecs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdateCurrentRecs.Location = New System.Drawing.Point(9, 255)
        Me.chkUpdateCurrentRecs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUpdateCurrentRecs.Name = "chkUpdateCurrentRecs"
        Me.chkUpdateCurrentRecs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdateCurrentRecs.Size = New System.Drawing.Size(309, 22)
        Me.chkUpdateCurrentRecs.TabIndex = 22
        Me.chkUpdateCurrentRecs.Text = "Update Current records with Default"
        Me.chkUpdateCurrentRecs.UseVisualStyleBackColor = False
        '
        'lblWarning
        '
        Me.lblWarning.BackColor = System.Drawing.Color.White
        Me.lblWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(9, 226)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWarning.Size = New System.Drawing.Size(309, 31)
        Me.lblWarning.TabIndex = 26
        Me.lblWarning.Visible = False
        '
        'lblFieldType
        '
        Me.lblFieldType.BackColor = System.Drawing.Color.White
        Me.lblFieldType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFieldType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFieldType.Location = New System.Drawing.Point(9, 69)
        Me.lblFieldType.Name = "lblFieldType"
        Me.lblFieldType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFieldType.Size = New System.Drawing.Size(85, 21)
        Me.lblFieldType.TabIndex = 3
        Me.lblFieldType.Text = "Field Type"
        '
        'lblFieldName
        '
        Me.lblFieldName.BackColor = System.Drawing.Color.White
        Me.lblFieldName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFieldName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFieldName.Location = New System.Drawing.Point(9, 30)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFieldName.Size = New System.Drawing.Size(76, 21)
        Me.lblFieldName.TabIndex = 0
        Me.lblFieldName.Text = "Field Name"
        '
        'FormAddNewField
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(327, 326)
        Me.Controls.Add(Me.cmdSelectFields)
        Me.Controls.Add(Me.chkCombineFields)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.FramDefaultValueNumeric)
        Me.Controls.Add(Me.FrameDefaultValueDate)
        Me.Controls.Add(Me.FrameDefaultValueBoolean)
        Me.Controls.Add(Me.framFieldTypeText)
        Me.Controls.Add(Me.cmbFieldTypes)
        Me.Controls.Add(Me.txtFieldName)
        Me.Controls.Add(Me.chkUpdateCurrentRecs)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.lblFieldType)
        Me.Controls.Add(Me.lblFieldName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAddNewField"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add New Field"
        Me.FramDefaultValueNumeric.ResumeLayout(False)
        Me.FramDefaultValueNumeric.PerformLayout()
        Me.FrameDefaultValueDate.ResumeLayout(False)
        Me.FrameDefaultValueBoolean.ResumeLayout(False)
        Me.framFieldTypeText.ResumeLayout(False)
        Me.framFieldTypeText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
