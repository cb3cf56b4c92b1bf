<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExtendedExport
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
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents cmdExport As System.Windows.Forms.Button
	Public WithEvents fraExportOptions As System.Windows.Forms.GroupBox
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents txtFilename As System.Windows.Forms.TextBox
	Public WithEvents txtSpecifyDelimiter As System.Windows.Forms.TextBox
	Public WithEvents chkHeaders As System.Windows.Forms.CheckBox
	Public WithEvents chkAddQuotes As System.Windows.Forms.CheckBox
	Public WithEvents cmbExportType As System.Windows.Forms.ComboBox
	Public WithEvents optUTF8 As System.Windows.Forms.RadioButton
	Public WithEvents optDosOEM427 As System.Windows.Forms.RadioButton
	Public WithEvents optWindowsAnsi1252 As System.Windows.Forms.RadioButton
	Public WithEvents fraFrenchCharOptions As System.Windows.Forms.GroupBox
	Public WithEvents chkAuditLog As System.Windows.Forms.CheckBox
	Public WithEvents lblFilename As System.Windows.Forms.Label
	Public WithEvents lblSpecifyDelimiter As System.Windows.Forms.Label
	Public WithEvents lblExportType As System.Windows.Forms.Label
	Public WithEvents optUserDefinedField As System.Windows.Forms.RadioButton
	Public WithEvents cmbOrderByField_FieldName As System.Windows.Forms.ComboBox
	Public WithEvents cmbAscending As System.Windows.Forms.ComboBox
	Public WithEvents chkUncodedAtEnd As System.Windows.Forms.CheckBox
	Public WithEvents optReverseOrder As System.Windows.Forms.RadioButton
	Public WithEvents chkReverseInBundles As System.Windows.Forms.CheckBox
	Public WithEvents optReverseSortOrder As System.Windows.Forms.RadioButton
	Public WithEvents optSortOrder As System.Windows.Forms.RadioButton
	Public WithEvents optOriginalOrder As System.Windows.Forms.RadioButton
	Public WithEvents lblField As System.Windows.Forms.Label
	Public WithEvents fraOrder As System.Windows.Forms.GroupBox
	Public WithEvents cmdInputOrder As System.Windows.Forms.Button
	Public WithEvents chkListorderLeadingZero As System.Windows.Forms.CheckBox
	Public WithEvents cmdFieldDown As System.Windows.Forms.Button
	Public WithEvents cmdFieldUp As System.Windows.Forms.Button
	Public WithEvents cmdSortFields As System.Windows.Forms.Button
	Public WithEvents cmdAddressComponents As System.Windows.Forms.Button
	Public WithEvents cmdCorrectionFields As System.Windows.Forms.Button
	Public WithEvents cmdOriginalAddressFields As System.Windows.Forms.Button
	Public WithEvents cmdSelectInput As System.Windows.Forms.Button
	Public WithEvents fraSelectFieldsQuickSelect As System.Windows.Forms.GroupBox
	Public WithEvents cmdUnselectField As System.Windows.Forms.Button
	Public WithEvents cmdSelectField As System.Windows.Forms.Button
	Public WithEvents lstSelectedFields As System.Windows.Forms.ListBox
	Public WithEvents lstAvailableFields As System.Windows.Forms.ListBox
	Public WithEvents lblSelectFields As System.Windows.Forms.Label
	Public WithEvents fraSelectFields As System.Windows.Forms.GroupBox
	Public WithEvents chkUncodedCanadian As System.Windows.Forms.CheckBox
	Public WithEvents chkUncoded As System.Windows.Forms.CheckBox
	Public WithEvents chkSorted As System.Windows.Forms.CheckBox
	Public WithEvents fraSort As System.Windows.Forms.GroupBox
	Public WithEvents chkCDL As System.Windows.Forms.CheckBox
	Public WithEvents chkNCOAMatchBusiness As System.Windows.Forms.CheckBox
	Public WithEvents chkNCOAMatchFamily As System.Windows.Forms.CheckBox
	Public WithEvents chkNCOAMatchIndividual As System.Windows.Forms.CheckBox
	Public WithEvents chkUnmatcheable As System.Windows.Forms.CheckBox
	Public WithEvents chkNonmatches As System.Windows.Forms.CheckBox
	Public WithEvents chkCMA As System.Windows.Forms.CheckBox
	Public WithEvents chkNixies As System.Windows.Forms.CheckBox
	Public WithEvents chkNCOAMatches As System.Windows.Forms.CheckBox
	Public WithEvents fraNcoaCma As System.Windows.Forms.GroupBox
	Public WithEvents chkQuestionable As System.Windows.Forms.CheckBox
	Public WithEvents chkForeign As System.Windows.Forms.CheckBox
	Public WithEvents chkUncorrectable As System.Windows.Forms.CheckBox
	Public WithEvents chkCorrected As System.Windows.Forms.CheckBox
	Public WithEvents chkValid As System.Windows.Forms.CheckBox
	Public WithEvents fraCorrectionTypes As System.Windows.Forms.GroupBox
	Public WithEvents lblIncludeRecordTypes As System.Windows.Forms.Label
	Public WithEvents fraRecordSelect As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExtendedExport))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.fraExportOptions = New System.Windows.Forms.GroupBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.txtFilename = New System.Windows.Forms.TextBox()
        Me.txtSpecifyDelimiter = New System.Windows.Forms.TextBox()
        Me.chkHeaders = New System.Windows.Forms.CheckBox()
        Me.chkAddQuotes = New System.Windows.Forms.CheckBox()
        Me.cmbExportType = New System.Windows.Forms.ComboBox()
        Me.fraFrenchCharOptions = New System.Windows.Forms.GroupBox()
        Me.optUTF8 = New System.Windows.Forms.RadioButton()
        Me.optDosOEM427 = New System.Windows.Forms.RadioButton()
        Me.optWindowsAnsi1252 = New System.Windows.Forms.RadioButton()
        Me.chkAuditLog = New System.Windows.Forms.CheckBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.lblSpecifyDelimiter = New System.Windows.Forms.Label()
        Me.lblExportType = New System.Windows.Forms.Label()
        Me.fraOrder = New System.Windows.Forms.GroupBox()
        Me.optUserDefinedField = New System.Windows.Forms.RadioButton()
        Me.cmbOrderByField_FieldName = New System.Windows.Forms.ComboBox()
        Me.cmbAscending = New System.Windows.Forms.ComboBox()
        Me.chkUncodedAtEnd = New System.Windows.Forms.CheckBox()
        Me.optReverseOrder = New System.Windows.Forms.RadioButton()
        Me.chkReverseInBundles = New System.Windows.Forms.CheckBox()
        Me.optReverseSortOrder = New System.Windows.Forms.RadioButton()
        Me.optSortOrder = New System.Windows.Forms.RadioButton()
        Me.optOriginalOrder = New System.Windows.Forms.RadioButton()
        Me.lblField = New System.Windows.Forms.Label()
        Me.fraSelectFields = New System.Windows.Forms.GroupBox()
        Me.cmdSelectAllFields = New System.Windows.Forms.Button()
        Me.cmdUnselectAllFields = New System.Windows.Forms.Button()
        Me.cmdInputOrder = New System.Windows.Forms.Button()
        Me.chkListorderLeadingZero = New System.Windows.Forms.CheckBox()
        Me.cmdFieldDown = New System.Windows.Forms.Button()
        Me.cmdFieldUp = New System.Windows.Forms.Button()
        Me.fraSelectFieldsQuickSelect = New System.Windows.Forms.GroupBox()
        Me.cmdSortFields = New System.Windows.Forms.Button()
        Me.cmdAddressComponents = New System.Windows.Forms.Button()
        Me.cmdCorrectionFields = New System.Windows.Forms.Button()
        Me.cmdOriginalAddressFields = New System.Windows.Forms.Button()
        Me.cmdSelectInput = New System.Windows.Forms.Button()
        Me.cmdUnselectField = New System.Windows.Forms.Button()
        Me.cmdSelectField = New System.Windows.Forms.Button()
        Me.lstSelectedFields = New System.Windows.Forms.ListBox()
        Me.lstAvailableFields = New System.Windows.Forms.ListBox()
        Me.lblSelectFields = New System.Windows.Forms.Label()
        Me.fraRecordSelect = New System.Windows.Forms.GroupBox()
        Me.fraQR = New System.Windows.Forms.GroupBox()
        Me.chkQRCodeMiss = New System.Windows.Forms.CheckBox()
        Me.chkQRCodeHit = New System.Windows.Forms.CheckBox()
        Me.chkQRCode = New System.Windows.Forms.CheckBox()
        Me.fraSort = New System.Windows.Forms.GroupBox()
        Me.chkUncodedCanadian = New System.Windows.Forms.CheckBox()
        Me.chkUncoded = New System.Windows.Forms.CheckBox()
        Me.chkSorted = New System.Windows.Forms.CheckBox()
        Me.fraNcoaCma = New System.Windows.Forms.GroupBox()
        Me.chkCDL = New System.Windows.Forms.CheckBox()
        Me.chkNCOAMatchBusiness = New System.Windows.Forms.CheckBox()
        Me.chkNCOAMatchFamily = New System.Windows.Forms.CheckBox()
        Me.chkNCOAMatchIndividual = New System.Windows.Forms.CheckBox()
        Me.chkUnmatcheable = New System.Windows.Forms.CheckBox()
        Me.chkNonmatches = New System.Windows.Forms.CheckBox()
        Me.chkCMA = New System.Windows.Forms.CheckBox()
        Me.chkNixies = New System.Windows.Forms.CheckBox()
        Me.chkNCOAMatches = New System.Windows.Forms.CheckBox()
        Me.fraCorrectionTypes = New System.Windows.Forms.GroupBox()
        Me.chkQuestionable = New System.Windows.Forms.CheckBox()
        Me.chkForeign = New System.Windows.Forms.CheckBox()
        Me.chkUncorrectable = New System.Windows.Forms.CheckBox()
        Me.chkCorrected = New System.Windows.Forms.CheckBox()
        Me.chkValid = New System.Windows.Forms.CheckBox()
        Me.lblIncludeRecordTypes = New System.Windows.Forms.Label()
        Me.cmbExtExportTemplate = New System.Windows.Forms.ComboBox()
        Me.cmdSaveTemplate = New System.Windows.Forms.Button()
        Me.cmdDeleteTemplate = New System.Windows.Forms.Button()
        Me.fraExportOptions.SuspendLayout()
        Me.fraFrenchCharOptions.SuspendLayout()
        Me.fraOrder.SuspendLayout()
        Me.fraSelectFields.SuspendLayout()
        Me.fraSelectFieldsQuickSelect.SuspendLayout()
        Me.fraRecordSelect.SuspendLayout()
        Me.fraQR.SuspendLayout()
        Me.fraSort.SuspendLayout()
        Me.fraNcoaCma.SuspendLayout()
        Me.fraCorrectionTypes.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(933, 633)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(104, 31)
        Me.cmdClose.TabIndex = 47
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.ForeColor = System.Drawing.Color.White
        Me.cmdExport.Location = New System.Drawing.Point(821, 633)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(104, 31)
        Me.cmdExport.TabIndex = 45
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'fraExportOptions
        '
        Me.fraExportOptions.BackColor = System.Drawing.Color.White
        Me.fraExportOptions.Controls.Add(Me.cmdBrowse)
        Me.fraExportOptions.Controls.Add(Me.txtFilename)
        Me.fraExportOptions.Controls.Add(Me.txtSpecifyDelimiter)
        Me.fraExportOptions.Controls.Add(Me.chkHeaders)
        Me.fraExportOptions.Controls.Add(Me.chkAddQuotes)
        Me.fraExportOptions.Controls.Add(Me.cmbExportType)
        Me.fraExportOptions.Controls.Add(Me.fraFrenchCharOptions)
        Me.fraExportOptions.Controls.Add(Me.chkAuditLog)
        Me.fraExportOptions.Controls.Add(Me.lblFilename)
        Me.fraExportOptions.Controls.Add(Me.lblSpecifyDelimiter)
        Me.fraExportOptions.Controls.Add(Me.lblExportType)
        Me.fraExportOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraExportOptions.Location = New System.Drawing.Point(775, 290)
        Me.fraExportOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraExportOptions.Name = "fraExportOptions"
        Me.fraExportOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.fraExportOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraExportOptions.Size = New System.Drawing.Size(262, 336)
        Me.fraExportOptions.TabIndex = 37
        Me.fraExportOptions.TabStop = False
        Me.fraExportOptions.Text = "Export Options"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(190, 194)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(66, 25)
        Me.cmdBrowse.TabIndex = 58
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'txtFilename
        '
        Me.txtFilename.AcceptsReturn = True
        Me.txtFilename.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilename.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFilename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilename.Location = New System.Drawing.Point(9, 195)
        Me.txtFilename.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFilename.MaxLength = 0
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFilename.Size = New System.Drawing.Size(178, 23)
        Me.txtFilename.TabIndex = 57
        '
        'txtSpecifyDelimiter
        '
        Me.txtSpecifyDelimiter.AcceptsReturn = True
        Me.txtSpecifyDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecifyDelimiter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpecifyDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSpecifyDelimiter.Location = New System.Drawing.Point(190, 159)
        Me.txtSpecifyDelimiter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSpecifyDelimiter.MaxLength = 0
        Me.txtSpecifyDelimiter.Name = "txtSpecifyDelimiter"
        Me.txtSpecifyDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpecifyDelimiter.Size = New System.Drawing.Size(19, 23)
        Me.txtSpecifyDelimiter.TabIndex = 48
        Me.txtSpecifyDelimiter.Text = ";"
        '
        'chkHeaders
        '
        Me.chkHeaders.BackColor = System.Drawing.Color.White
        Me.chkHeaders.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHeaders.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHeaders.Location = New System.Drawing.Point(9, 139)
        Me.chkHeaders.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHeaders.Name = "chkHeaders"
        Me.chkHeaders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHeaders.Size = New System.Drawing.Size(244, 21)
        Me.chkHeaders.TabIndex = 46
        Me.chkHeaders.Text = "Export Column Headers"
        Me.chkHeaders.UseVisualStyleBackColor = False
        '
        'chkAddQuotes
        '
        Me.chkAddQuotes.BackColor = System.Drawing.Color.White
        Me.chkAddQuotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddQuotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddQuotes.Location = New System.Drawing.Point(9, 89)
        Me.chkAddQuotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddQuotes.Name = "chkAddQuotes"
        Me.chkAddQuotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddQuotes.Size = New System.Drawing.Size(244, 42)
        Me.chkAddQuotes.TabIndex = 44
        Me.chkAddQuotes.Text = "Surround all fields with quotes"
        Me.chkAddQuotes.UseVisualStyleBackColor = False
        '
        'cmbExportType
        '
        Me.cmbExportType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbExportType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbExportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExportType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbExportType.Location = New System.Drawing.Point(9, 59)
        Me.cmbExportType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbExportType.Name = "cmbExportType"
        Me.cmbExportType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbExportType.Size = New System.Drawing.Size(196, 24)
        Me.cmbExportType.TabIndex = 42
        '
        'fraFrenchCharOptions
        '
        Me.fraFrenchCharOptions.BackColor = System.Drawing.Color.White
        Me.fraFrenchCharOptions.Controls.Add(Me.optUTF8)
        Me.fraFrenchCharOptions.Controls.Add(Me.optDosOEM427)
        Me.fraFrenchCharOptions.Controls.Add(Me.optWindowsAnsi1252)
        Me.fraFrenchCharOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFrenchCharOptions.Location = New System.Drawing.Point(9, 222)
        Me.fraFrenchCharOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraFrenchCharOptions.Name = "fraFrenchCharOptions"
        Me.fraFrenchCharOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.fraFrenchCharOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFrenchCharOptions.Size = New System.Drawing.Size(244, 104)
        Me.fraFrenchCharOptions.TabIndex = 39
        Me.fraFrenchCharOptions.TabStop = False
        Me.fraFrenchCharOptions.Text = "French Accented Characters"
        '
        'optUTF8
        '
        Me.optUTF8.BackColor = System.Drawing.Color.White
        Me.optUTF8.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUTF8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUTF8.Location = New System.Drawing.Point(9, 81)
        Me.optUTF8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optUTF8.Name = "optUTF8"
        Me.optUTF8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUTF8.Size = New System.Drawing.Size(225, 21)
        Me.optUTF8.TabIndex = 64
        Me.optUTF8.TabStop = True
        Me.optUTF8.Text = "UTF-8"
        Me.optUTF8.UseVisualStyleBackColor = False
        '
        'optDosOEM427
        '
        Me.optDosOEM427.BackColor = System.Drawing.Color.White
        Me.optDosOEM427.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDosOEM427.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDosOEM427.Location = New System.Drawing.Point(9, 60)
        Me.optDosOEM427.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optDosOEM427.Name = "optDosOEM427"
        Me.optDosOEM427.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDosOEM427.Size = New System.Drawing.Size(225, 21)
        Me.optDosOEM427.TabIndex = 41
        Me.optDosOEM427.TabStop = True
        Me.optDosOEM427.Text = "Dos (OEM) (Code Page 427)"
        Me.optDosOEM427.UseVisualStyleBackColor = False
        '
        'optWindowsAnsi1252
        '
        Me.optWindowsAnsi1252.BackColor = System.Drawing.Color.White
        Me.optWindowsAnsi1252.Checked = True
        Me.optWindowsAnsi1252.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWindowsAnsi1252.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWindowsAnsi1252.Location = New System.Drawing.Point(9, 20)
        Me.optWindowsAnsi1252.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optWindowsAnsi1252.Name = "optWindowsAnsi1252"
        Me.optWindowsAnsi1252.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optWindowsAnsi1252.Size = New System.Drawing.Size(225, 40)
        Me.optWindowsAnsi1252.TabIndex = 40
        Me.optWindowsAnsi1252.TabStop = True
        Me.optWindowsAnsi1252.Text = "Windows (ANSI) (Code Page 1252)"
        Me.optWindowsAnsi1252.UseVisualStyleBackColor = False
        '
        'chkAuditLog
        '
        Me.chkAuditLog.BackColor = System.Drawing.Color.White
        Me.chkAuditLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAuditLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAuditLog.Location = New System.Drawing.Point(9, 20)
        Me.chkAuditLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAuditLog.Name = "chkAuditLog"
        Me.chkAuditLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAuditLog.Size = New System.Drawing.Size(241, 21)
        Me.chkAuditLog.TabIndex = 38
        Me.chkAuditLog.Text = "Include the Audit Log"
        Me.chkAuditLog.UseVisualStyleBackColor = False
        '
        'lblFilename
        '
        Me.lblFilename.BackColor = System.Drawing.Color.White
        Me.lblFilename.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilename.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilename.Location = New System.Drawing.Point(9, 178)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFilename.Size = New System.Drawing.Size(160, 21)
        Me.lblFilename.TabIndex = 56
        Me.lblFilename.Text = "Filename"
        '
        'lblSpecifyDelimiter
        '
        Me.lblSpecifyDelimiter.BackColor = System.Drawing.Color.White
        Me.lblSpecifyDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpecifyDelimiter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpecifyDelimiter.Location = New System.Drawing.Point(106, 159)
        Me.lblSpecifyDelimiter.Name = "lblSpecifyDelimiter"
        Me.lblSpecifyDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpecifyDelimiter.Size = New System.Drawing.Size(76, 21)
        Me.lblSpecifyDelimiter.TabIndex = 49
        Me.lblSpecifyDelimiter.Text = "Delimiter"
        '
        'lblExportType
        '
        Me.lblExportType.BackColor = System.Drawing.Color.White
        Me.lblExportType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExportType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExportType.Location = New System.Drawing.Point(9, 39)
        Me.lblExportType.Name = "lblExportType"
        Me.lblExportType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExportType.Size = New System.Drawing.Size(197, 21)
        Me.lblExportType.TabIndex = 43
        Me.lblExportType.Text = "Export Type"
        '
        'fraOrder
        '
        Me.fraOrder.BackColor = System.Drawing.Color.White
        Me.fraOrder.Controls.Add(Me.optUserDefinedField)
        Me.fraOrder.Controls.Add(Me.cmbOrderByField_FieldName)
        Me.fraOrder.Controls.Add(Me.cmbAscending)
        Me.fraOrder.Controls.Add(Me.chkUncodedAtEnd)
        Me.fraOrder.Controls.Add(Me.optReverseOrder)
        Me.fraOrder.Controls.Add(Me.chkReverseInBundles)
        Me.fraOrder.Controls.Add(Me.optReverseSortOrder)
        Me.fraOrder.Controls.Add(Me.optSortOrder)
        Me.fraOrder.Controls.Add(Me.optOriginalOrder)
        Me.fraOrder.Controls.Add(Me.lblField)
        Me.fraOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOrder.Location = New System.Drawing.Point(775, 20)
        Me.fraOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraOrder.Name = "fraOrder"
        Me.fraOrder.Padding = New System.Windows.Forms.Padding(0)
        Me.fraOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraOrder.Size = New System.Drawing.Size(262, 264)
        Me.fraOrder.TabIndex = 30
        Me.fraOrder.TabStop = False
        Me.fraOrder.Text = "Order"
        '
        'optUserDefinedField
        '
        Me.optUserDefinedField.BackColor = System.Drawing.Color.White
        Me.optUserDefinedField.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUserDefinedField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUserDefinedField.Location = New System.Drawing.Point(19, 127)
        Me.optUserDefinedField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optUserDefinedField.Name = "optUserDefinedField"
        Me.optUserDefinedField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUserDefinedField.Size = New System.Drawing.Size(231, 42)
        Me.optUserDefinedField.TabIndex = 63
        Me.optUserDefinedField.TabStop = True
        Me.optUserDefinedField.Text = "Order by user defined field "
        Me.optUserDefinedField.UseVisualStyleBackColor = False
        '
        'cmbOrderByField_FieldName
        '
        Me.cmbOrderByField_FieldName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbOrderByField_FieldName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbOrderByField_FieldName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbOrderByField_FieldName.Location = New System.Drawing.Point(109, 177)
        Me.cmbOrderByField_FieldName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbOrderByField_FieldName.Name = "cmbOrderByField_FieldName"
        Me.cmbOrderByField_FieldName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbOrderByField_FieldName.Size = New System.Drawing.Size(140, 24)
        Me.cmbOrderByField_FieldName.TabIndex = 61
        '
        'cmbAscending
        '
        Me.cmbAscending.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAscending.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAscending.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAscending.Location = New System.Drawing.Point(109, 209)
        Me.cmbAscending.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbAscending.Name = "cmbAscending"
        Me.cmbAscending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAscending.Size = New System.Drawing.Size(140, 24)
        Me.cmbAscending.TabIndex = 60
        '
        'chkUncodedAtEnd
        '
        Me.chkUncodedAtEnd.BackColor = System.Drawing.Color.White
        Me.chkUncodedAtEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncodedAtEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncodedAtEnd.Location = New System.Drawing.Point(18, 236)
        Me.chkUncodedAtEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUncodedAtEnd.Name = "chkUncodedAtEnd"
        Me.chkUncodedAtEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncodedAtEnd.Size = New System.Drawing.Size(235, 26)
        Me.chkUncodedAtEnd.TabIndex = 50
        Me.chkUncodedAtEnd.Text = "Unsorted records at end"
        Me.chkUncodedAtEnd.UseVisualStyleBackColor = False
        '
        'optReverseOrder
        '
        Me.optReverseOrder.BackColor = System.Drawing.Color.White
        Me.optReverseOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReverseOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReverseOrder.Location = New System.Drawing.Point(19, 43)
        Me.optReverseOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optReverseOrder.Name = "optReverseOrder"
        Me.optReverseOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReverseOrder.Size = New System.Drawing.Size(231, 21)
        Me.optReverseOrder.TabIndex = 35
        Me.optReverseOrder.TabStop = True
        Me.optReverseOrder.Text = "Reverse Order"
        Me.optReverseOrder.UseVisualStyleBackColor = False
        '
        'chkReverseInBundles
        '
        Me.chkReverseInBundles.BackColor = System.Drawing.Color.White
        Me.chkReverseInBundles.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReverseInBundles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReverseInBundles.Location = New System.Drawing.Point(37, 85)
        Me.chkReverseInBundles.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkReverseInBundles.Name = "chkReverseInBundles"
        Me.chkReverseInBundles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReverseInBundles.Size = New System.Drawing.Size(169, 21)
        Me.chkReverseInBundles.TabIndex = 34
        Me.chkReverseInBundles.Text = "Reverse Within Bundles"
        Me.chkReverseInBundles.UseVisualStyleBackColor = False
        '
        'optReverseSortOrder
        '
        Me.optReverseSortOrder.BackColor = System.Drawing.Color.White
        Me.optReverseSortOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReverseSortOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReverseSortOrder.Location = New System.Drawing.Point(19, 106)
        Me.optReverseSortOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optReverseSortOrder.Name = "optReverseSortOrder"
        Me.optReverseSortOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReverseSortOrder.Size = New System.Drawing.Size(231, 21)
        Me.optReverseSortOrder.TabIndex = 33
        Me.optReverseSortOrder.TabStop = True
        Me.optReverseSortOrder.Text = "Reverse Sort Order"
        Me.optReverseSortOrder.UseVisualStyleBackColor = False
        '
        'optSortOrder
        '
        Me.optSortOrder.BackColor = System.Drawing.Color.White
        Me.optSortOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSortOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSortOrder.Location = New System.Drawing.Point(19, 64)
        Me.optSortOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSortOrder.Name = "optSortOrder"
        Me.optSortOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSortOrder.Size = New System.Drawing.Size(231, 21)
        Me.optSortOrder.TabIndex = 32
        Me.optSortOrder.TabStop = True
        Me.optSortOrder.Text = "Sort Order (Listorder)"
        Me.optSortOrder.UseVisualStyleBackColor = False
        '
        'optOriginalOrder
        '
        Me.optOriginalOrder.BackColor = System.Drawing.Color.White
        Me.optOriginalOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOriginalOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOriginalOrder.Location = New System.Drawing.Point(19, 22)
        Me.optOriginalOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optOriginalOrder.Name = "optOriginalOrder"
        Me.optOriginalOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOriginalOrder.Size = New System.Drawing.Size(231, 21)
        Me.optOriginalOrder.TabIndex = 31
        Me.optOriginalOrder.TabStop = True
        Me.optOriginalOrder.Text = "Original Order"
        Me.optOriginalOrder.UseVisualStyleBackColor = False
        '
        'lblField
        '
        Me.lblField.BackColor = System.Drawing.Color.White
        Me.lblField.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField.Location = New System.Drawing.Point(27, 179)
        Me.lblField.Name = "lblField"
        Me.lblField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField.Size = New System.Drawing.Size(76, 21)
        Me.lblField.TabIndex = 62
        Me.lblField.Text = "Field"
        Me.lblField.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraSelectFields
        '
        Me.fraSelectFields.BackColor = System.Drawing.Color.White
        Me.fraSelectFields.Controls.Add(Me.cmdSelectAllFields)
        Me.fraSelectFields.Controls.Add(Me.cmdUnselectAllFields)
        Me.fraSelectFields.Controls.Add(Me.cmdInputOrder)
        Me.fraSelectFields.Controls.Add(Me.chkListorderLeadingZero)
        Me.fraSelectFields.Controls.Add(Me.cmdFieldDown)
        Me.fraSelectFields.Controls.Add(Me.cmdFieldUp)
        Me.fraSelectFields.Controls.Add(Me.fraSelectFieldsQuickSelect)
        Me.fraSelectFields.Controls.Add(Me.cmdUnselectField)
        Me.fraSelectFields.Controls.Add(Me.cmdSelectField)
        Me.fraSelectFields.Controls.Add(Me.lstSelectedFields)
        Me.fraSelectFields.Controls.Add(Me.lstAvailableFields)
        Me.fraSelectFields.Controls.Add(Me.lblSelectFields)
        Me.fraSelectFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSelectFields.Location = New System.Drawing.Point(308, 20)
        Me.fraSelectFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraSelectFields.Name = "fraSelectFields"
        Me.fraSelectFields.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSelectFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSelectFields.Size = New System.Drawing.Size(449, 606)
        Me.fraSelectFields.TabIndex = 2
        Me.fraSelectFields.TabStop = False
        Me.fraSelectFields.Text = "Select Fields"
        '
        'cmdSelectAllFields
        '
        Me.cmdSelectAllFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSelectAllFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectAllFields.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdSelectAllFields.ForeColor = System.Drawing.Color.White
        Me.cmdSelectAllFields.Location = New System.Drawing.Point(177, 147)
        Me.cmdSelectAllFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectAllFields.Name = "cmdSelectAllFields"
        Me.cmdSelectAllFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectAllFields.Size = New System.Drawing.Size(76, 31)
        Me.cmdSelectAllFields.TabIndex = 67
        Me.cmdSelectAllFields.Text = "8"
        Me.cmdSelectAllFields.UseVisualStyleBackColor = False
        '
        'cmdUnselectAllFields
        '
        Me.cmdUnselectAllFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdUnselectAllFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUnselectAllFields.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdUnselectAllFields.ForeColor = System.Drawing.Color.White
        Me.cmdUnselectAllFields.Location = New System.Drawing.Point(177, 265)
        Me.cmdUnselectAllFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdUnselectAllFields.Name = "cmdUnselectAllFields"
        Me.cmdUnselectAllFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUnselectAllFields.Size = New System.Drawing.Size(76, 31)
        Me.cmdUnselectAllFields.TabIndex = 66
        Me.cmdUnselectAllFields.Text = "7"
        Me.cmdUnselectAllFields.UseVisualStyleBackColor = False
        '
        'cmdInputOrder
        '
        Me.cmdInputOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdInputOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdInputOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInputOrder.ForeColor = System.Drawing.Color.White
        Me.cmdInputOrder.Location = New System.Drawing.Point(303, 425)
        Me.cmdInputOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdInputOrder.Name = "cmdInputOrder"
        Me.cmdInputOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInputOrder.Size = New System.Drawing.Size(127, 31)
        Me.cmdInputOrder.TabIndex = 65
        Me.cmdInputOrder.Text = "Input Order"
        Me.cmdInputOrder.UseVisualStyleBackColor = False
        '
        'chkListorderLeadingZero
        '
        Me.chkListorderLeadingZero.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkListorderLeadingZero.BackColor = System.Drawing.Color.White
        Me.chkListorderLeadingZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkListorderLeadingZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListorderLeadingZero.Location = New System.Drawing.Point(155, 459)
        Me.chkListorderLeadingZero.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkListorderLeadingZero.Name = "chkListorderLeadingZero"
        Me.chkListorderLeadingZero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkListorderLeadingZero.Size = New System.Drawing.Size(284, 21)
        Me.chkListorderLeadingZero.TabIndex = 36
        Me.chkListorderLeadingZero.Text = "Add Leading Zeros to ListOrder"
        Me.chkListorderLeadingZero.UseVisualStyleBackColor = False
        '
        'cmdFieldDown
        '
        Me.cmdFieldDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdFieldDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFieldDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFieldDown.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdFieldDown.ForeColor = System.Drawing.Color.White
        Me.cmdFieldDown.Location = New System.Drawing.Point(268, 426)
        Me.cmdFieldDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFieldDown.Name = "cmdFieldDown"
        Me.cmdFieldDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFieldDown.Size = New System.Drawing.Size(29, 31)
        Me.cmdFieldDown.TabIndex = 11
        Me.cmdFieldDown.Text = "ê"
        Me.cmdFieldDown.UseVisualStyleBackColor = False
        '
        'cmdFieldUp
        '
        Me.cmdFieldUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdFieldUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFieldUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFieldUp.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdFieldUp.ForeColor = System.Drawing.Color.White
        Me.cmdFieldUp.Location = New System.Drawing.Point(233, 426)
        Me.cmdFieldUp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFieldUp.Name = "cmdFieldUp"
        Me.cmdFieldUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFieldUp.Size = New System.Drawing.Size(29, 31)
        Me.cmdFieldUp.TabIndex = 10
        Me.cmdFieldUp.Text = "é"
        Me.cmdFieldUp.UseVisualStyleBackColor = False
        '
        'fraSelectFieldsQuickSelect
        '
        Me.fraSelectFieldsQuickSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fraSelectFieldsQuickSelect.BackColor = System.Drawing.Color.White
        Me.fraSelectFieldsQuickSelect.Controls.Add(Me.cmdSortFields)
        Me.fraSelectFieldsQuickSelect.Controls.Add(Me.cmdAddressComponents)
        Me.fraSelectFieldsQuickSelect.Controls.Add(Me.cmdCorrectionFields)
        Me.fraSelectFieldsQuickSelect.Controls.Add(Me.cmdOriginalAddressFields)
        Me.fraSelectFieldsQuickSelect.Controls.Add(Me.cmdSelectInput)
        Me.fraSelectFieldsQuickSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSelectFieldsQuickSelect.Location = New System.Drawing.Point(9, 477)
        Me.fraSelectFieldsQuickSelect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraSelectFieldsQuickSelect.Name = "fraSelectFieldsQuickSelect"
        Me.fraSelectFieldsQuickSelect.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSelectFieldsQuickSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSelectFieldsQuickSelect.Size = New System.Drawing.Size(430, 119)
        Me.fraSelectFieldsQuickSelect.TabIndex = 8
        Me.fraSelectFieldsQuickSelect.TabStop = False
        Me.fraSelectFieldsQuickSelect.Text = "Quick Select (Shortcut)"
        '
        'cmdSortFields
        '
        Me.cmdSortFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSortFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSortFields.ForeColor = System.Drawing.Color.White
        Me.cmdSortFields.Location = New System.Drawing.Point(205, 20)
        Me.cmdSortFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSortFields.Name = "cmdSortFields"
        Me.cmdSortFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSortFields.Size = New System.Drawing.Size(94, 41)
        Me.cmdSortFields.TabIndex = 15
        Me.cmdSortFields.Text = "Sort Fields"
        Me.cmdSortFields.UseVisualStyleBackColor = False
        '
        'cmdAddressComponents
        '
        Me.cmdAddressComponents.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddressComponents.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddressComponents.ForeColor = System.Drawing.Color.White
        Me.cmdAddressComponents.Location = New System.Drawing.Point(112, 20)
        Me.cmdAddressComponents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddressComponents.Name = "cmdAddressComponents"
        Me.cmdAddressComponents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddressComponents.Size = New System.Drawing.Size(85, 41)
        Me.cmdAddressComponents.TabIndex = 14
        Me.cmdAddressComponents.Text = "Address Components"
        Me.cmdAddressComponents.UseVisualStyleBackColor = False
        '
        'cmdCorrectionFields
        '
        Me.cmdCorrectionFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCorrectionFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCorrectionFields.ForeColor = System.Drawing.Color.White
        Me.cmdCorrectionFields.Location = New System.Drawing.Point(9, 20)
        Me.cmdCorrectionFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCorrectionFields.Name = "cmdCorrectionFields"
        Me.cmdCorrectionFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCorrectionFields.Size = New System.Drawing.Size(94, 41)
        Me.cmdCorrectionFields.TabIndex = 13
        Me.cmdCorrectionFields.Text = "Correction Fields"
        Me.cmdCorrectionFields.UseVisualStyleBackColor = False
        '
        'cmdOriginalAddressFields
        '
        Me.cmdOriginalAddressFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOriginalAddressFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOriginalAddressFields.ForeColor = System.Drawing.Color.White
        Me.cmdOriginalAddressFields.Location = New System.Drawing.Point(308, 20)
        Me.cmdOriginalAddressFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOriginalAddressFields.Name = "cmdOriginalAddressFields"
        Me.cmdOriginalAddressFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOriginalAddressFields.Size = New System.Drawing.Size(113, 41)
        Me.cmdOriginalAddressFields.TabIndex = 12
        Me.cmdOriginalAddressFields.Text = "Original Address Fields"
        Me.cmdOriginalAddressFields.UseVisualStyleBackColor = False
        '
        'cmdSelectInput
        '
        Me.cmdSelectInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSelectInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectInput.ForeColor = System.Drawing.Color.White
        Me.cmdSelectInput.Location = New System.Drawing.Point(9, 69)
        Me.cmdSelectInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectInput.Name = "cmdSelectInput"
        Me.cmdSelectInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectInput.Size = New System.Drawing.Size(113, 41)
        Me.cmdSelectInput.TabIndex = 9
        Me.cmdSelectInput.Text = "All Other Original Fields"
        Me.cmdSelectInput.UseVisualStyleBackColor = False
        '
        'cmdUnselectField
        '
        Me.cmdUnselectField.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdUnselectField.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUnselectField.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdUnselectField.ForeColor = System.Drawing.Color.White
        Me.cmdUnselectField.Location = New System.Drawing.Point(177, 226)
        Me.cmdUnselectField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdUnselectField.Name = "cmdUnselectField"
        Me.cmdUnselectField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUnselectField.Size = New System.Drawing.Size(76, 31)
        Me.cmdUnselectField.TabIndex = 6
        Me.cmdUnselectField.Text = "3"
        Me.cmdUnselectField.UseVisualStyleBackColor = False
        '
        'cmdSelectField
        '
        Me.cmdSelectField.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSelectField.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectField.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdSelectField.ForeColor = System.Drawing.Color.White
        Me.cmdSelectField.Location = New System.Drawing.Point(177, 187)
        Me.cmdSelectField.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectField.Name = "cmdSelectField"
        Me.cmdSelectField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectField.Size = New System.Drawing.Size(76, 31)
        Me.cmdSelectField.TabIndex = 5
        Me.cmdSelectField.Text = "4"
        Me.cmdSelectField.UseVisualStyleBackColor = False
        '
        'lstSelectedFields
        '
        Me.lstSelectedFields.AllowDrop = True
        Me.lstSelectedFields.BackColor = System.Drawing.SystemColors.Window
        Me.lstSelectedFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSelectedFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSelectedFields.ItemHeight = 16
        Me.lstSelectedFields.Location = New System.Drawing.Point(261, 69)
        Me.lstSelectedFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSelectedFields.Name = "lstSelectedFields"
        Me.lstSelectedFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSelectedFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSelectedFields.Size = New System.Drawing.Size(168, 340)
        Me.lstSelectedFields.TabIndex = 4
        '
        'lstAvailableFields
        '
        Me.lstAvailableFields.BackColor = System.Drawing.SystemColors.Window
        Me.lstAvailableFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstAvailableFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstAvailableFields.ItemHeight = 16
        Me.lstAvailableFields.Location = New System.Drawing.Point(9, 69)
        Me.lstAvailableFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstAvailableFields.Name = "lstAvailableFields"
        Me.lstAvailableFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstAvailableFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstAvailableFields.Size = New System.Drawing.Size(159, 388)
        Me.lstAvailableFields.TabIndex = 3
        '
        'lblSelectFields
        '
        Me.lblSelectFields.BackColor = System.Drawing.Color.White
        Me.lblSelectFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelectFields.Location = New System.Drawing.Point(9, 20)
        Me.lblSelectFields.Name = "lblSelectFields"
        Me.lblSelectFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelectFields.Size = New System.Drawing.Size(421, 41)
        Me.lblSelectFields.TabIndex = 7
        Me.lblSelectFields.Text = "Select fields to be included in the export. Use the shortcut buttons below to add" &
    " fields quickly"
        '
        'fraRecordSelect
        '
        Me.fraRecordSelect.BackColor = System.Drawing.Color.White
        Me.fraRecordSelect.Controls.Add(Me.fraQR)
        Me.fraRecordSelect.Controls.Add(Me.fraSort)
        Me.fraRecordSelect.Controls.Add(Me.fraNcoaCma)
        Me.fraRecordSelect.Controls.Add(Me.fraCorrectionTypes)
        Me.fraRecordSelect.Controls.Add(Me.lblIncludeRecordTypes)
        Me.fraRecordSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRecordSelect.Location = New System.Drawing.Point(9, 20)
        Me.fraRecordSelect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraRecordSelect.Name = "fraRecordSelect"
        Me.fraRecordSelect.Padding = New System.Windows.Forms.Padding(0)
        Me.fraRecordSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraRecordSelect.Size = New System.Drawing.Size(281, 639)
        Me.fraRecordSelect.TabIndex = 0
        Me.fraRecordSelect.TabStop = False
        Me.fraRecordSelect.Text = "Select Record Types"
        '
        'fraQR
        '
        Me.fraQR.BackColor = System.Drawing.Color.White
        Me.fraQR.Controls.Add(Me.chkQRCodeMiss)
        Me.fraQR.Controls.Add(Me.chkQRCodeHit)
        Me.fraQR.Controls.Add(Me.chkQRCode)
        Me.fraQR.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraQR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraQR.Location = New System.Drawing.Point(9, 550)
        Me.fraQR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraQR.Name = "fraQR"
        Me.fraQR.Padding = New System.Windows.Forms.Padding(0)
        Me.fraQR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraQR.Size = New System.Drawing.Size(253, 85)
        Me.fraQR.TabIndex = 30
        Me.fraQR.TabStop = False
        Me.fraQR.Text = "QR Code"
        '
        'chkQRCodeMiss
        '
        Me.chkQRCodeMiss.BackColor = System.Drawing.Color.White
        Me.chkQRCodeMiss.Checked = True
        Me.chkQRCodeMiss.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQRCodeMiss.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQRCodeMiss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQRCodeMiss.Location = New System.Drawing.Point(37, 59)
        Me.chkQRCodeMiss.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkQRCodeMiss.Name = "chkQRCodeMiss"
        Me.chkQRCodeMiss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQRCodeMiss.Size = New System.Drawing.Size(206, 17)
        Me.chkQRCodeMiss.TabIndex = 20
        Me.chkQRCodeMiss.Text = "Include non-respondent"
        Me.chkQRCodeMiss.UseVisualStyleBackColor = False
        '
        'chkQRCodeHit
        '
        Me.chkQRCodeHit.BackColor = System.Drawing.Color.White
        Me.chkQRCodeHit.Checked = True
        Me.chkQRCodeHit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQRCodeHit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQRCodeHit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQRCodeHit.Location = New System.Drawing.Point(37, 39)
        Me.chkQRCodeHit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkQRCodeHit.Name = "chkQRCodeHit"
        Me.chkQRCodeHit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQRCodeHit.Size = New System.Drawing.Size(206, 17)
        Me.chkQRCodeHit.TabIndex = 19
        Me.chkQRCodeHit.Text = "Include respondent"
        Me.chkQRCodeHit.UseVisualStyleBackColor = False
        '
        'chkQRCode
        '
        Me.chkQRCode.BackColor = System.Drawing.Color.White
        Me.chkQRCode.Checked = True
        Me.chkQRCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQRCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQRCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQRCode.Location = New System.Drawing.Point(9, 20)
        Me.chkQRCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkQRCode.Name = "chkQRCode"
        Me.chkQRCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQRCode.Size = New System.Drawing.Size(206, 23)
        Me.chkQRCode.TabIndex = 18
        Me.chkQRCode.Text = "Include QR results"
        Me.chkQRCode.UseVisualStyleBackColor = False
        '
        'fraSort
        '
        Me.fraSort.BackColor = System.Drawing.Color.White
        Me.fraSort.Controls.Add(Me.chkUncodedCanadian)
        Me.fraSort.Controls.Add(Me.chkUncoded)
        Me.fraSort.Controls.Add(Me.chkSorted)
        Me.fraSort.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSort.Location = New System.Drawing.Point(9, 459)
        Me.fraSort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraSort.Name = "fraSort"
        Me.fraSort.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSort.Size = New System.Drawing.Size(244, 90)
        Me.fraSort.TabIndex = 26
        Me.fraSort.TabStop = False
        Me.fraSort.Text = "Sortation"
        '
        'chkUncodedCanadian
        '
        Me.chkUncodedCanadian.BackColor = System.Drawing.Color.White
        Me.chkUncodedCanadian.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncodedCanadian.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncodedCanadian.Location = New System.Drawing.Point(37, 62)
        Me.chkUncodedCanadian.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUncodedCanadian.Name = "chkUncodedCanadian"
        Me.chkUncodedCanadian.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncodedCanadian.Size = New System.Drawing.Size(188, 21)
        Me.chkUncodedCanadian.TabIndex = 29
        Me.chkUncodedCanadian.Text = "Canadian Only"
        Me.chkUncodedCanadian.UseVisualStyleBackColor = False
        '
        'chkUncoded
        '
        Me.chkUncoded.BackColor = System.Drawing.Color.White
        Me.chkUncoded.Checked = True
        Me.chkUncoded.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncoded.Location = New System.Drawing.Point(9, 41)
        Me.chkUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUncoded.Name = "chkUncoded"
        Me.chkUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncoded.Size = New System.Drawing.Size(160, 21)
        Me.chkUncoded.TabIndex = 28
        Me.chkUncoded.Text = "Uncoded Addresses"
        Me.chkUncoded.UseVisualStyleBackColor = False
        '
        'chkSorted
        '
        Me.chkSorted.BackColor = System.Drawing.Color.White
        Me.chkSorted.Checked = True
        Me.chkSorted.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSorted.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSorted.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSorted.Location = New System.Drawing.Point(9, 20)
        Me.chkSorted.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSorted.Name = "chkSorted"
        Me.chkSorted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSorted.Size = New System.Drawing.Size(141, 21)
        Me.chkSorted.TabIndex = 27
        Me.chkSorted.Text = "Sorted Addresses"
        Me.chkSorted.UseVisualStyleBackColor = False
        '
        'fraNcoaCma
        '
        Me.fraNcoaCma.BackColor = System.Drawing.Color.White
        Me.fraNcoaCma.Controls.Add(Me.chkCDL)
        Me.fraNcoaCma.Controls.Add(Me.chkNCOAMatchBusiness)
        Me.fraNcoaCma.Controls.Add(Me.chkNCOAMatchFamily)
        Me.fraNcoaCma.Controls.Add(Me.chkNCOAMatchIndividual)
        Me.fraNcoaCma.Controls.Add(Me.chkUnmatcheable)
        Me.fraNcoaCma.Controls.Add(Me.chkNonmatches)
        Me.fraNcoaCma.Controls.Add(Me.chkCMA)
        Me.fraNcoaCma.Controls.Add(Me.chkNixies)
        Me.fraNcoaCma.Controls.Add(Me.chkNCOAMatches)
        Me.fraNcoaCma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNcoaCma.Location = New System.Drawing.Point(9, 224)
        Me.fraNcoaCma.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraNcoaCma.Name = "fraNcoaCma"
        Me.fraNcoaCma.Padding = New System.Windows.Forms.Padding(0)
        Me.fraNcoaCma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraNcoaCma.Size = New System.Drawing.Size(244, 228)
        Me.fraNcoaCma.TabIndex = 22
        Me.fraNcoaCma.TabStop = False
        Me.fraNcoaCma.Text = "Move Update"
        '
        'chkCDL
        '
        Me.chkCDL.BackColor = System.Drawing.Color.White
        Me.chkCDL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCDL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCDL.Location = New System.Drawing.Point(19, 200)
        Me.chkCDL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCDL.Name = "chkCDL"
        Me.chkCDL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCDL.Size = New System.Drawing.Size(160, 21)
        Me.chkCDL.TabIndex = 59
        Me.chkCDL.Text = "Deceased Records"
        Me.chkCDL.UseVisualStyleBackColor = False
        '
        'chkNCOAMatchBusiness
        '
        Me.chkNCOAMatchBusiness.BackColor = System.Drawing.Color.White
        Me.chkNCOAMatchBusiness.Checked = True
        Me.chkNCOAMatchBusiness.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNCOAMatchBusiness.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNCOAMatchBusiness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNCOAMatchBusiness.Location = New System.Drawing.Point(38, 80)
        Me.chkNCOAMatchBusiness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNCOAMatchBusiness.Name = "chkNCOAMatchBusiness"
        Me.chkNCOAMatchBusiness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNCOAMatchBusiness.Size = New System.Drawing.Size(131, 21)
        Me.chkNCOAMatchBusiness.TabIndex = 55
        Me.chkNCOAMatchBusiness.Text = "Business"
        Me.chkNCOAMatchBusiness.UseVisualStyleBackColor = False
        '
        'chkNCOAMatchFamily
        '
        Me.chkNCOAMatchFamily.BackColor = System.Drawing.Color.White
        Me.chkNCOAMatchFamily.Checked = True
        Me.chkNCOAMatchFamily.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNCOAMatchFamily.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNCOAMatchFamily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNCOAMatchFamily.Location = New System.Drawing.Point(38, 59)
        Me.chkNCOAMatchFamily.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNCOAMatchFamily.Name = "chkNCOAMatchFamily"
        Me.chkNCOAMatchFamily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNCOAMatchFamily.Size = New System.Drawing.Size(131, 21)
        Me.chkNCOAMatchFamily.TabIndex = 54
        Me.chkNCOAMatchFamily.Text = "Family"
        Me.chkNCOAMatchFamily.UseVisualStyleBackColor = False
        '
        'chkNCOAMatchIndividual
        '
        Me.chkNCOAMatchIndividual.BackColor = System.Drawing.Color.White
        Me.chkNCOAMatchIndividual.Checked = True
        Me.chkNCOAMatchIndividual.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNCOAMatchIndividual.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNCOAMatchIndividual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNCOAMatchIndividual.Location = New System.Drawing.Point(38, 38)
        Me.chkNCOAMatchIndividual.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNCOAMatchIndividual.Name = "chkNCOAMatchIndividual"
        Me.chkNCOAMatchIndividual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNCOAMatchIndividual.Size = New System.Drawing.Size(131, 21)
        Me.chkNCOAMatchIndividual.TabIndex = 53
        Me.chkNCOAMatchIndividual.Text = "Individual"
        Me.chkNCOAMatchIndividual.UseVisualStyleBackColor = False
        '
        'chkUnmatcheable
        '
        Me.chkUnmatcheable.BackColor = System.Drawing.Color.White
        Me.chkUnmatcheable.Checked = True
        Me.chkUnmatcheable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUnmatcheable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnmatcheable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnmatcheable.Location = New System.Drawing.Point(19, 124)
        Me.chkUnmatcheable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUnmatcheable.Name = "chkUnmatcheable"
        Me.chkUnmatcheable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnmatcheable.Size = New System.Drawing.Size(132, 21)
        Me.chkUnmatcheable.TabIndex = 52
        Me.chkUnmatcheable.Text = "Unmatcheables"
        Me.chkUnmatcheable.UseVisualStyleBackColor = False
        '
        'chkNonmatches
        '
        Me.chkNonmatches.BackColor = System.Drawing.Color.White
        Me.chkNonmatches.Checked = True
        Me.chkNonmatches.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNonmatches.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNonmatches.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNonmatches.Location = New System.Drawing.Point(19, 98)
        Me.chkNonmatches.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNonmatches.Name = "chkNonmatches"
        Me.chkNonmatches.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNonmatches.Size = New System.Drawing.Size(141, 21)
        Me.chkNonmatches.TabIndex = 51
        Me.chkNonmatches.Text = "Nonmatches"
        Me.chkNonmatches.UseVisualStyleBackColor = False
        '
        'chkCMA
        '
        Me.chkCMA.BackColor = System.Drawing.Color.White
        Me.chkCMA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCMA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCMA.Location = New System.Drawing.Point(19, 179)
        Me.chkCMA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCMA.Name = "chkCMA"
        Me.chkCMA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCMA.Size = New System.Drawing.Size(160, 21)
        Me.chkCMA.TabIndex = 25
        Me.chkCMA.Text = "DNM Records"
        Me.chkCMA.UseVisualStyleBackColor = False
        '
        'chkNixies
        '
        Me.chkNixies.BackColor = System.Drawing.Color.White
        Me.chkNixies.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNixies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNixies.Location = New System.Drawing.Point(19, 158)
        Me.chkNixies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNixies.Name = "chkNixies"
        Me.chkNixies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNixies.Size = New System.Drawing.Size(178, 21)
        Me.chkNixies.TabIndex = 24
        Me.chkNixies.Text = "Nixies"
        Me.chkNixies.UseVisualStyleBackColor = False
        '
        'chkNCOAMatches
        '
        Me.chkNCOAMatches.BackColor = System.Drawing.Color.White
        Me.chkNCOAMatches.Checked = True
        Me.chkNCOAMatches.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNCOAMatches.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNCOAMatches.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNCOAMatches.Location = New System.Drawing.Point(19, 20)
        Me.chkNCOAMatches.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNCOAMatches.Name = "chkNCOAMatches"
        Me.chkNCOAMatches.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNCOAMatches.Size = New System.Drawing.Size(113, 21)
        Me.chkNCOAMatches.TabIndex = 23
        Me.chkNCOAMatches.Text = "Matches"
        Me.chkNCOAMatches.UseVisualStyleBackColor = False
        '
        'fraCorrectionTypes
        '
        Me.fraCorrectionTypes.BackColor = System.Drawing.Color.White
        Me.fraCorrectionTypes.Controls.Add(Me.chkQuestionable)
        Me.fraCorrectionTypes.Controls.Add(Me.chkForeign)
        Me.fraCorrectionTypes.Controls.Add(Me.chkUncorrectable)
        Me.fraCorrectionTypes.Controls.Add(Me.chkCorrected)
        Me.fraCorrectionTypes.Controls.Add(Me.chkValid)
        Me.fraCorrectionTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCorrectionTypes.Location = New System.Drawing.Point(9, 59)
        Me.fraCorrectionTypes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraCorrectionTypes.Name = "fraCorrectionTypes"
        Me.fraCorrectionTypes.Padding = New System.Windows.Forms.Padding(0)
        Me.fraCorrectionTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCorrectionTypes.Size = New System.Drawing.Size(244, 159)
        Me.fraCorrectionTypes.TabIndex = 16
        Me.fraCorrectionTypes.TabStop = False
        Me.fraCorrectionTypes.Text = "Correction Status"
        '
        'chkQuestionable
        '
        Me.chkQuestionable.BackColor = System.Drawing.Color.White
        Me.chkQuestionable.Checked = True
        Me.chkQuestionable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkQuestionable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQuestionable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuestionable.Location = New System.Drawing.Point(19, 124)
        Me.chkQuestionable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkQuestionable.Name = "chkQuestionable"
        Me.chkQuestionable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQuestionable.Size = New System.Drawing.Size(206, 21)
        Me.chkQuestionable.TabIndex = 21
        Me.chkQuestionable.Text = "Questionable Addresses"
        Me.chkQuestionable.UseVisualStyleBackColor = False
        '
        'chkForeign
        '
        Me.chkForeign.BackColor = System.Drawing.Color.White
        Me.chkForeign.Checked = True
        Me.chkForeign.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkForeign.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkForeign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkForeign.Location = New System.Drawing.Point(19, 98)
        Me.chkForeign.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkForeign.Name = "chkForeign"
        Me.chkForeign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkForeign.Size = New System.Drawing.Size(206, 21)
        Me.chkForeign.TabIndex = 20
        Me.chkForeign.Text = "Foreign Addresses"
        Me.chkForeign.UseVisualStyleBackColor = False
        '
        'chkUncorrectable
        '
        Me.chkUncorrectable.BackColor = System.Drawing.Color.White
        Me.chkUncorrectable.Checked = True
        Me.chkUncorrectable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUncorrectable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncorrectable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncorrectable.Location = New System.Drawing.Point(19, 72)
        Me.chkUncorrectable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUncorrectable.Name = "chkUncorrectable"
        Me.chkUncorrectable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncorrectable.Size = New System.Drawing.Size(206, 21)
        Me.chkUncorrectable.TabIndex = 19
        Me.chkUncorrectable.Text = "Uncorrectable Addresses"
        Me.chkUncorrectable.UseVisualStyleBackColor = False
        '
        'chkCorrected
        '
        Me.chkCorrected.BackColor = System.Drawing.Color.White
        Me.chkCorrected.Checked = True
        Me.chkCorrected.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCorrected.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCorrected.Location = New System.Drawing.Point(19, 46)
        Me.chkCorrected.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCorrected.Name = "chkCorrected"
        Me.chkCorrected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrected.Size = New System.Drawing.Size(206, 21)
        Me.chkCorrected.TabIndex = 18
        Me.chkCorrected.Text = "Corrected Addresses"
        Me.chkCorrected.UseVisualStyleBackColor = False
        '
        'chkValid
        '
        Me.chkValid.BackColor = System.Drawing.Color.White
        Me.chkValid.Checked = True
        Me.chkValid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValid.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkValid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkValid.Location = New System.Drawing.Point(19, 20)
        Me.chkValid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkValid.Name = "chkValid"
        Me.chkValid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkValid.Size = New System.Drawing.Size(206, 21)
        Me.chkValid.TabIndex = 17
        Me.chkValid.Text = "Valid Addresses"
        Me.chkValid.UseVisualStyleBackColor = False
        '
        'lblIncludeRecordTypes
        '
        Me.lblIncludeRecordTypes.BackColor = System.Drawing.Color.White
        Me.lblIncludeRecordTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIncludeRecordTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIncludeRecordTypes.Location = New System.Drawing.Point(9, 20)
        Me.lblIncludeRecordTypes.Name = "lblIncludeRecordTypes"
        Me.lblIncludeRecordTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIncludeRecordTypes.Size = New System.Drawing.Size(262, 41)
        Me.lblIncludeRecordTypes.TabIndex = 1
        Me.lblIncludeRecordTypes.Text = "Select the record types to include in the export"
        '
        'cmbExtExportTemplate
        '
        Me.cmbExtExportTemplate.FormattingEnabled = True
        Me.cmbExtExportTemplate.Location = New System.Drawing.Point(308, 633)
        Me.cmbExtExportTemplate.Name = "cmbExtExportTemplate"
        Me.cmbExtExportTemplate.Size = New System.Drawing.Size(262, 24)
        Me.cmbExtExportTemplate.TabIndex = 48
        '
        'cmdSaveTemplate
        '
        Me.cmdSaveTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSaveTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdSaveTemplate.Location = New System.Drawing.Point(576, 629)
        Me.cmdSaveTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
        Me.cmdSaveTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveTemplate.Size = New System.Drawing.Size(100, 31)
        Me.cmdSaveTemplate.TabIndex = 49
        Me.cmdSaveTemplate.Text = "Save"
        Me.cmdSaveTemplate.UseVisualStyleBackColor = False
        '
        'cmdDeleteTemplate
        '
        Me.cmdDeleteTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDeleteTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdDeleteTemplate.Location = New System.Drawing.Point(682, 629)
        Me.cmdDeleteTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDeleteTemplate.Name = "cmdDeleteTemplate"
        Me.cmdDeleteTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteTemplate.Size = New System.Drawing.Size(75, 31)
        Me.cmdDeleteTemplate.TabIndex = 50
        Me.cmdDeleteTemplate.Text = "Delete"
        Me.cmdDeleteTemplate.UseVisualStyleBackColor = False
        '
        'FormExtendedExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1044, 672)
        Me.Controls.Add(Me.cmdDeleteTemplate)
        Me.Controls.Add(Me.cmdSaveTemplate)
        Me.Controls.Add(Me.cmbExtExportTemplate)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.fraExportOptions)
        Me.Controls.Add(Me.fraOrder)
        Me.Controls.Add(Me.fraSelectFields)
        Me.Controls.Add(Me.fraRecordSelect)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = Global.jobWiz.My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(361, 251)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormExtendedExport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Extended Export"
        Me.fraExportOptions.ResumeLayout(False)
        Me.fraExportOptions.PerformLayout()
        Me.fraFrenchCharOptions.ResumeLayout(False)
        Me.fraOrder.ResumeLayout(False)
        Me.fraSelectFields.ResumeLayout(False)
        Me.fraSelectFieldsQuickSelect.ResumeLayout(False)
        Me.fraRecordSelect.ResumeLayout(False)
        Me.fraQR.ResumeLayout(False)
        Me.fraSort.ResumeLayout(False)
        Me.fraNcoaCma.ResumeLayout(False)
        Me.fraCorrectionTypes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbExtExportTemplate As System.Windows.Forms.ComboBox
	Public WithEvents cmdSaveTemplate As System.Windows.Forms.Button
	Public WithEvents cmdDeleteTemplate As System.Windows.Forms.Button
    Public WithEvents cmdSelectAllFields As Windows.Forms.Button
    Public WithEvents cmdUnselectAllFields As Windows.Forms.Button
    Public WithEvents fraQR As Windows.Forms.GroupBox
    Public WithEvents chkQRCode As Windows.Forms.CheckBox
    Public WithEvents chkQRCodeMiss As Windows.Forms.CheckBox
    Public WithEvents chkQRCodeHit As Windows.Forms.CheckBox
#End Region
End Class
