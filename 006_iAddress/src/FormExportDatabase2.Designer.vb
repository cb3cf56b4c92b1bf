<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExportDatabase2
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
	Public WithEvents chkExportPurgedCDL As System.Windows.Forms.CheckBox
	Public WithEvents chkExportPurged As System.Windows.Forms.CheckBox
	Public WithEvents chkExportCMARecords As System.Windows.Forms.CheckBox
	Public WithEvents frmMoveUpdatePurged As System.Windows.Forms.GroupBox
	Public WithEvents chkiAddressInternal As System.Windows.Forms.CheckBox
	Public WithEvents chkQuestionable As System.Windows.Forms.CheckBox
	Public WithEvents chkValidOnly As System.Windows.Forms.CheckBox
	Public WithEvents chkCorrectedOnly As System.Windows.Forms.CheckBox
	Public WithEvents chkInncorrectOnly As System.Windows.Forms.CheckBox
	Public WithEvents chkUnSortedEnd As System.Windows.Forms.CheckBox
	Public WithEvents chkOrgOrder As System.Windows.Forms.CheckBox
	Public WithEvents chkReverseSortOrder As System.Windows.Forms.CheckBox
	Public WithEvents chkUncodedOnly As System.Windows.Forms.CheckBox
	Public WithEvents chkForeignOnly As System.Windows.Forms.CheckBox
	Public WithEvents chkCanadianOnly As System.Windows.Forms.CheckBox
	Public WithEvents chkBundleReverse As System.Windows.Forms.CheckBox
	Public WithEvents cmdChange As System.Windows.Forms.Button
	Public WithEvents lblDBaseInfo As System.Windows.Forms.Label
	Public WithEvents frmDBase As System.Windows.Forms.GroupBox
	Public WithEvents chkAuditLog As System.Windows.Forms.CheckBox
	Public WithEvents cmdExportODBC As System.Windows.Forms.Button
	Public WithEvents chkCertExport As System.Windows.Forms.CheckBox
	Public WithEvents chkExportColumnHeaders As System.Windows.Forms.CheckBox
	Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Public WithEvents chkSurroundWitQuotes As System.Windows.Forms.CheckBox
	Public WithEvents optUTF8 As System.Windows.Forms.RadioButton
	Public WithEvents optDos As System.Windows.Forms.RadioButton
	Public WithEvents optWindows As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txtDelimiter As System.Windows.Forms.TextBox
	Public WithEvents DBType As System.Windows.Forms.ComboBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdExport As System.Windows.Forms.Button
	Public WithEvents lblDelimiter As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frmMoveUpdatePurged = New System.Windows.Forms.GroupBox()
        Me.chkExportPurgedCDL = New System.Windows.Forms.CheckBox()
        Me.chkExportPurged = New System.Windows.Forms.CheckBox()
        Me.chkExportCMARecords = New System.Windows.Forms.CheckBox()
        Me.chkiAddressInternal = New System.Windows.Forms.CheckBox()
        Me.chkQuestionable = New System.Windows.Forms.CheckBox()
        Me.chkValidOnly = New System.Windows.Forms.CheckBox()
        Me.chkCorrectedOnly = New System.Windows.Forms.CheckBox()
        Me.chkInncorrectOnly = New System.Windows.Forms.CheckBox()
        Me.chkUnSortedEnd = New System.Windows.Forms.CheckBox()
        Me.chkOrgOrder = New System.Windows.Forms.CheckBox()
        Me.chkReverseSortOrder = New System.Windows.Forms.CheckBox()
        Me.chkUncodedOnly = New System.Windows.Forms.CheckBox()
        Me.chkForeignOnly = New System.Windows.Forms.CheckBox()
        Me.chkCanadianOnly = New System.Windows.Forms.CheckBox()
        Me.chkBundleReverse = New System.Windows.Forms.CheckBox()
        Me.frmDBase = New System.Windows.Forms.GroupBox()
        Me.cmdChange = New System.Windows.Forms.Button()
        Me.lblDBaseInfo = New System.Windows.Forms.Label()
        Me.chkAuditLog = New System.Windows.Forms.CheckBox()
        Me.cmdExportODBC = New System.Windows.Forms.Button()
        Me.chkCertExport = New System.Windows.Forms.CheckBox()
        Me.chkExportColumnHeaders = New System.Windows.Forms.CheckBox()
        Me.chkSurroundWitQuotes = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.optUTF8 = New System.Windows.Forms.RadioButton()
        Me.optDos = New System.Windows.Forms.RadioButton()
        Me.optWindows = New System.Windows.Forms.RadioButton()
        Me.txtDelimiter = New System.Windows.Forms.TextBox()
        Me.DBType = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.lblDelimiter = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSortedRecordsOnly = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkCorrectionFields = New System.Windows.Forms.CheckBox()
        Me.chkAddAddressComponents = New System.Windows.Forms.CheckBox()
        Me.chkAddStatus = New System.Windows.Forms.CheckBox()
        Me.cmdEditExport = New System.Windows.Forms.Button()
        Me.ChkChooseExport = New System.Windows.Forms.CheckBox()
        Me.cmdExtraFields = New System.Windows.Forms.Button()
        Me.chkLeadingZeros = New System.Windows.Forms.CheckBox()
        Me.chkIncludeAll = New System.Windows.Forms.CheckBox()
        Me.chkOriginalAdd = New System.Windows.Forms.CheckBox()
        Me.chkExtraControlFields = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkQRCodeNewLine = New System.Windows.Forms.CheckBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblPbarInfo = New System.Windows.Forms.Label()
        Me.chkUseImportedFieldNames = New System.Windows.Forms.CheckBox()
        Me.frmMoveUpdatePurged.SuspendLayout()
        Me.frmDBase.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmMoveUpdatePurged
        '
        Me.frmMoveUpdatePurged.BackColor = System.Drawing.Color.White
        Me.frmMoveUpdatePurged.Controls.Add(Me.chkExportPurgedCDL)
        Me.frmMoveUpdatePurged.Controls.Add(Me.chkExportPurged)
        Me.frmMoveUpdatePurged.Controls.Add(Me.chkExportCMARecords)
        Me.frmMoveUpdatePurged.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmMoveUpdatePurged.Location = New System.Drawing.Point(6, 19)
        Me.frmMoveUpdatePurged.Name = "frmMoveUpdatePurged"
        Me.frmMoveUpdatePurged.Padding = New System.Windows.Forms.Padding(0)
        Me.frmMoveUpdatePurged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmMoveUpdatePurged.Size = New System.Drawing.Size(241, 107)
        Me.frmMoveUpdatePurged.TabIndex = 45
        Me.frmMoveUpdatePurged.TabStop = False
        Me.frmMoveUpdatePurged.Text = "Purged Move Update Records"
        '
        'chkExportPurgedCDL
        '
        Me.chkExportPurgedCDL.BackColor = System.Drawing.Color.White
        Me.chkExportPurgedCDL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportPurgedCDL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportPurgedCDL.Location = New System.Drawing.Point(8, 74)
        Me.chkExportPurgedCDL.Name = "chkExportPurgedCDL"
        Me.chkExportPurgedCDL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportPurgedCDL.Size = New System.Drawing.Size(225, 21)
        Me.chkExportPurgedCDL.TabIndex = 14
        Me.chkExportPurgedCDL.Text = "Purged deceased records"
        Me.chkExportPurgedCDL.UseVisualStyleBackColor = False
        '
        'chkExportPurged
        '
        Me.chkExportPurged.BackColor = System.Drawing.Color.White
        Me.chkExportPurged.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportPurged.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportPurged.Location = New System.Drawing.Point(8, 45)
        Me.chkExportPurged.Name = "chkExportPurged"
        Me.chkExportPurged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportPurged.Size = New System.Drawing.Size(225, 21)
        Me.chkExportPurged.TabIndex = 13
        Me.chkExportPurged.Text = "Purged Nixies"
        Me.chkExportPurged.UseVisualStyleBackColor = False
        '
        'chkExportCMARecords
        '
        Me.chkExportCMARecords.BackColor = System.Drawing.Color.White
        Me.chkExportCMARecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportCMARecords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportCMARecords.Location = New System.Drawing.Point(8, 16)
        Me.chkExportCMARecords.Name = "chkExportCMARecords"
        Me.chkExportCMARecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportCMARecords.Size = New System.Drawing.Size(225, 21)
        Me.chkExportCMARecords.TabIndex = 12
        Me.chkExportCMARecords.Text = "DNM records"
        Me.chkExportCMARecords.UseVisualStyleBackColor = False
        '
        'chkiAddressInternal
        '
        Me.chkiAddressInternal.BackColor = System.Drawing.Color.White
        Me.chkiAddressInternal.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkiAddressInternal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkiAddressInternal.Location = New System.Drawing.Point(292, 383)
        Me.chkiAddressInternal.Name = "chkiAddressInternal"
        Me.chkiAddressInternal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkiAddressInternal.Size = New System.Drawing.Size(93, 13)
        Me.chkiAddressInternal.TabIndex = 44
        Me.chkiAddressInternal.Text = "N/A"
        Me.chkiAddressInternal.UseVisualStyleBackColor = False
        Me.chkiAddressInternal.Visible = False
        '
        'chkQuestionable
        '
        Me.chkQuestionable.BackColor = System.Drawing.Color.White
        Me.chkQuestionable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQuestionable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuestionable.Location = New System.Drawing.Point(17, 202)
        Me.chkQuestionable.Name = "chkQuestionable"
        Me.chkQuestionable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQuestionable.Size = New System.Drawing.Size(225, 21)
        Me.chkQuestionable.TabIndex = 6
        Me.chkQuestionable.Text = "Questionable Addresses"
        Me.chkQuestionable.UseVisualStyleBackColor = False
        '
        'chkValidOnly
        '
        Me.chkValidOnly.BackColor = System.Drawing.Color.White
        Me.chkValidOnly.Checked = True
        Me.chkValidOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValidOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkValidOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkValidOnly.Location = New System.Drawing.Point(17, 28)
        Me.chkValidOnly.Name = "chkValidOnly"
        Me.chkValidOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkValidOnly.Size = New System.Drawing.Size(225, 21)
        Me.chkValidOnly.TabIndex = 0
        Me.chkValidOnly.Text = "Valid Addresses"
        Me.chkValidOnly.UseVisualStyleBackColor = False
        '
        'chkCorrectedOnly
        '
        Me.chkCorrectedOnly.BackColor = System.Drawing.Color.White
        Me.chkCorrectedOnly.Checked = True
        Me.chkCorrectedOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCorrectedOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrectedOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCorrectedOnly.Location = New System.Drawing.Point(17, 57)
        Me.chkCorrectedOnly.Name = "chkCorrectedOnly"
        Me.chkCorrectedOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrectedOnly.Size = New System.Drawing.Size(225, 21)
        Me.chkCorrectedOnly.TabIndex = 1
        Me.chkCorrectedOnly.Text = "Corrected Addresses"
        Me.chkCorrectedOnly.UseVisualStyleBackColor = False
        '
        'chkInncorrectOnly
        '
        Me.chkInncorrectOnly.BackColor = System.Drawing.Color.White
        Me.chkInncorrectOnly.Checked = True
        Me.chkInncorrectOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInncorrectOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInncorrectOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInncorrectOnly.Location = New System.Drawing.Point(17, 86)
        Me.chkInncorrectOnly.Name = "chkInncorrectOnly"
        Me.chkInncorrectOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInncorrectOnly.Size = New System.Drawing.Size(225, 21)
        Me.chkInncorrectOnly.TabIndex = 2
        Me.chkInncorrectOnly.Text = "Uncorrectable Addresses"
        Me.chkInncorrectOnly.UseVisualStyleBackColor = False
        '
        'chkUnSortedEnd
        '
        Me.chkUnSortedEnd.BackColor = System.Drawing.Color.White
        Me.chkUnSortedEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnSortedEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnSortedEnd.Location = New System.Drawing.Point(17, 50)
        Me.chkUnSortedEnd.Name = "chkUnSortedEnd"
        Me.chkUnSortedEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnSortedEnd.Size = New System.Drawing.Size(225, 21)
        Me.chkUnSortedEnd.TabIndex = 9
        Me.chkUnSortedEnd.Text = "Unsorted records to the end"
        Me.chkUnSortedEnd.UseVisualStyleBackColor = False
        Me.chkUnSortedEnd.Visible = False
        '
        'chkOrgOrder
        '
        Me.chkOrgOrder.BackColor = System.Drawing.Color.White
        Me.chkOrgOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOrgOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOrgOrder.Location = New System.Drawing.Point(17, 24)
        Me.chkOrgOrder.Name = "chkOrgOrder"
        Me.chkOrgOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOrgOrder.Size = New System.Drawing.Size(225, 21)
        Me.chkOrgOrder.TabIndex = 7
        Me.chkOrgOrder.Text = "Export in the Original Order"
        Me.chkOrgOrder.UseVisualStyleBackColor = False
        '
        'chkReverseSortOrder
        '
        Me.chkReverseSortOrder.BackColor = System.Drawing.Color.White
        Me.chkReverseSortOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReverseSortOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReverseSortOrder.Location = New System.Drawing.Point(17, 79)
        Me.chkReverseSortOrder.Name = "chkReverseSortOrder"
        Me.chkReverseSortOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReverseSortOrder.Size = New System.Drawing.Size(225, 21)
        Me.chkReverseSortOrder.TabIndex = 10
        Me.chkReverseSortOrder.Text = "Export in Reverse Sort Order"
        Me.chkReverseSortOrder.UseVisualStyleBackColor = False
        Me.chkReverseSortOrder.Visible = False
        '
        'chkUncodedOnly
        '
        Me.chkUncodedOnly.BackColor = System.Drawing.Color.White
        Me.chkUncodedOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncodedOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncodedOnly.Location = New System.Drawing.Point(17, 115)
        Me.chkUncodedOnly.Name = "chkUncodedOnly"
        Me.chkUncodedOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncodedOnly.Size = New System.Drawing.Size(225, 21)
        Me.chkUncodedOnly.TabIndex = 3
        Me.chkUncodedOnly.Text = "Uncoded Addresses"
        Me.chkUncodedOnly.UseVisualStyleBackColor = False
        '
        'chkForeignOnly
        '
        Me.chkForeignOnly.BackColor = System.Drawing.Color.White
        Me.chkForeignOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkForeignOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkForeignOnly.Location = New System.Drawing.Point(17, 173)
        Me.chkForeignOnly.Name = "chkForeignOnly"
        Me.chkForeignOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkForeignOnly.Size = New System.Drawing.Size(225, 21)
        Me.chkForeignOnly.TabIndex = 5
        Me.chkForeignOnly.Text = "Foreign Addresses"
        Me.chkForeignOnly.UseVisualStyleBackColor = False
        '
        'chkCanadianOnly
        '
        Me.chkCanadianOnly.BackColor = System.Drawing.Color.White
        Me.chkCanadianOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCanadianOnly.Enabled = False
        Me.chkCanadianOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCanadianOnly.Location = New System.Drawing.Point(49, 144)
        Me.chkCanadianOnly.Name = "chkCanadianOnly"
        Me.chkCanadianOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCanadianOnly.Size = New System.Drawing.Size(225, 21)
        Me.chkCanadianOnly.TabIndex = 4
        Me.chkCanadianOnly.Text = "Canadian Only"
        Me.chkCanadianOnly.UseVisualStyleBackColor = False
        '
        'chkBundleReverse
        '
        Me.chkBundleReverse.BackColor = System.Drawing.Color.White
        Me.chkBundleReverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBundleReverse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBundleReverse.Location = New System.Drawing.Point(17, 108)
        Me.chkBundleReverse.Name = "chkBundleReverse"
        Me.chkBundleReverse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBundleReverse.Size = New System.Drawing.Size(225, 21)
        Me.chkBundleReverse.TabIndex = 11
        Me.chkBundleReverse.Text = "Export in Reverse within Bundles"
        Me.chkBundleReverse.UseVisualStyleBackColor = False
        Me.chkBundleReverse.Visible = False
        '
        'frmDBase
        '
        Me.frmDBase.BackColor = System.Drawing.Color.White
        Me.frmDBase.Controls.Add(Me.cmdChange)
        Me.frmDBase.Controls.Add(Me.lblDBaseInfo)
        Me.frmDBase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmDBase.Location = New System.Drawing.Point(500, 54)
        Me.frmDBase.Name = "frmDBase"
        Me.frmDBase.Padding = New System.Windows.Forms.Padding(0)
        Me.frmDBase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmDBase.Size = New System.Drawing.Size(241, 137)
        Me.frmDBase.TabIndex = 42
        Me.frmDBase.TabStop = False
        Me.frmDBase.Text = "DBase French accents"
        '
        'cmdChange
        '
        Me.cmdChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdChange.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdChange.ForeColor = System.Drawing.Color.White
        Me.cmdChange.Location = New System.Drawing.Point(23, 96)
        Me.cmdChange.Name = "cmdChange"
        Me.cmdChange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChange.Size = New System.Drawing.Size(201, 25)
        Me.cmdChange.TabIndex = 33
        Me.cmdChange.Text = "Change"
        Me.cmdChange.UseVisualStyleBackColor = False
        '
        'lblDBaseInfo
        '
        Me.lblDBaseInfo.BackColor = System.Drawing.Color.White
        Me.lblDBaseInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDBaseInfo.ForeColor = System.Drawing.Color.Red
        Me.lblDBaseInfo.Location = New System.Drawing.Point(8, 16)
        Me.lblDBaseInfo.Name = "lblDBaseInfo"
        Me.lblDBaseInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDBaseInfo.Size = New System.Drawing.Size(217, 65)
        Me.lblDBaseInfo.TabIndex = 43
        Me.lblDBaseInfo.Text = "asdfasdfasdf"
        '
        'chkAuditLog
        '
        Me.chkAuditLog.BackColor = System.Drawing.Color.White
        Me.chkAuditLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAuditLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAuditLog.Location = New System.Drawing.Point(14, 160)
        Me.chkAuditLog.Name = "chkAuditLog"
        Me.chkAuditLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAuditLog.Size = New System.Drawing.Size(225, 21)
        Me.chkAuditLog.TabIndex = 20
        Me.chkAuditLog.Text = "Include the Audit Log"
        Me.chkAuditLog.UseVisualStyleBackColor = False
        '
        'cmdExportODBC
        '
        Me.cmdExportODBC.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExportODBC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExportODBC.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportODBC.ForeColor = System.Drawing.Color.White
        Me.cmdExportODBC.Location = New System.Drawing.Point(317, 486)
        Me.cmdExportODBC.Name = "cmdExportODBC"
        Me.cmdExportODBC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExportODBC.Size = New System.Drawing.Size(170, 25)
        Me.cmdExportODBC.TabIndex = 35
        Me.cmdExportODBC.Text = "Export &SQL Updates"
        Me.cmdExportODBC.UseVisualStyleBackColor = False
        '
        'chkCertExport
        '
        Me.chkCertExport.BackColor = System.Drawing.Color.White
        Me.chkCertExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCertExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCertExport.Location = New System.Drawing.Point(14, 132)
        Me.chkCertExport.Name = "chkCertExport"
        Me.chkCertExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCertExport.Size = New System.Drawing.Size(225, 21)
        Me.chkCertExport.TabIndex = 15
        Me.chkCertExport.Text = "Certification Export File"
        Me.chkCertExport.UseVisualStyleBackColor = False
        Me.chkCertExport.Visible = False
        '
        'chkExportColumnHeaders
        '
        Me.chkExportColumnHeaders.BackColor = System.Drawing.Color.White
        Me.chkExportColumnHeaders.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportColumnHeaders.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportColumnHeaders.Location = New System.Drawing.Point(14, 116)
        Me.chkExportColumnHeaders.Name = "chkExportColumnHeaders"
        Me.chkExportColumnHeaders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportColumnHeaders.Size = New System.Drawing.Size(233, 24)
        Me.chkExportColumnHeaders.TabIndex = 29
        Me.chkExportColumnHeaders.Text = "Export Column Headers"
        Me.chkExportColumnHeaders.UseVisualStyleBackColor = False
        '
        'chkSurroundWitQuotes
        '
        Me.chkSurroundWitQuotes.BackColor = System.Drawing.Color.White
        Me.chkSurroundWitQuotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSurroundWitQuotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSurroundWitQuotes.Location = New System.Drawing.Point(14, 75)
        Me.chkSurroundWitQuotes.Name = "chkSurroundWitQuotes"
        Me.chkSurroundWitQuotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSurroundWitQuotes.Size = New System.Drawing.Size(233, 35)
        Me.chkSurroundWitQuotes.TabIndex = 28
        Me.chkSurroundWitQuotes.Text = "Surround all fields With Quotes"
        Me.chkSurroundWitQuotes.UseVisualStyleBackColor = False
        Me.chkSurroundWitQuotes.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.optUTF8)
        Me.Frame1.Controls.Add(Me.optDos)
        Me.Frame1.Controls.Add(Me.optWindows)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(5, 164)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(241, 87)
        Me.Frame1.TabIndex = 39
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Exported French Accented Characters Options"
        '
        'optUTF8
        '
        Me.optUTF8.BackColor = System.Drawing.Color.White
        Me.optUTF8.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUTF8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUTF8.Location = New System.Drawing.Point(8, 58)
        Me.optUTF8.Name = "optUTF8"
        Me.optUTF8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUTF8.Size = New System.Drawing.Size(225, 21)
        Me.optUTF8.TabIndex = 46
        Me.optUTF8.TabStop = True
        Me.optUTF8.Text = "UTF-8 (Code Page 65001)"
        Me.optUTF8.UseVisualStyleBackColor = False
        '
        'optDos
        '
        Me.optDos.BackColor = System.Drawing.Color.White
        Me.optDos.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDos.Location = New System.Drawing.Point(8, 37)
        Me.optDos.Name = "optDos"
        Me.optDos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDos.Size = New System.Drawing.Size(225, 21)
        Me.optDos.TabIndex = 32
        Me.optDos.TabStop = True
        Me.optDos.Text = "Dos (Oem) (Code Page 437)"
        Me.optDos.UseVisualStyleBackColor = False
        '
        'optWindows
        '
        Me.optWindows.BackColor = System.Drawing.Color.White
        Me.optWindows.Checked = True
        Me.optWindows.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWindows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWindows.Location = New System.Drawing.Point(8, 16)
        Me.optWindows.Name = "optWindows"
        Me.optWindows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optWindows.Size = New System.Drawing.Size(225, 21)
        Me.optWindows.TabIndex = 31
        Me.optWindows.TabStop = True
        Me.optWindows.Text = "Windows (Ansi) (Code Page  1252)"
        Me.optWindows.UseVisualStyleBackColor = False
        '
        'txtDelimiter
        '
        Me.txtDelimiter.AcceptsReturn = True
        Me.txtDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.txtDelimiter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDelimiter.Location = New System.Drawing.Point(138, 140)
        Me.txtDelimiter.MaxLength = 1
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDelimiter.Size = New System.Drawing.Size(17, 23)
        Me.txtDelimiter.TabIndex = 30
        Me.txtDelimiter.Text = ";"
        Me.txtDelimiter.Visible = False
        '
        'DBType
        '
        Me.DBType.BackColor = System.Drawing.SystemColors.Window
        Me.DBType.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBType.Location = New System.Drawing.Point(14, 19)
        Me.DBType.Name = "DBType"
        Me.DBType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBType.Size = New System.Drawing.Size(193, 24)
        Me.DBType.TabIndex = 27
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(695, 485)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(105, 25)
        Me.cmdCancel.TabIndex = 37
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExport.ForeColor = System.Drawing.Color.White
        Me.cmdExport.Location = New System.Drawing.Point(7, 486)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(170, 25)
        Me.cmdExport.TabIndex = 34
        Me.cmdExport.Text = "&Export Database"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'lblDelimiter
        '
        Me.lblDelimiter.BackColor = System.Drawing.Color.White
        Me.lblDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelimiter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDelimiter.Location = New System.Drawing.Point(10, 143)
        Me.lblDelimiter.Name = "lblDelimiter"
        Me.lblDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelimiter.Size = New System.Drawing.Size(129, 17)
        Me.lblDelimiter.TabIndex = 40
        Me.lblDelimiter.Text = "Specify Delimiter"
        Me.lblDelimiter.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkValidOnly)
        Me.GroupBox1.Controls.Add(Me.chkCanadianOnly)
        Me.GroupBox1.Controls.Add(Me.chkForeignOnly)
        Me.GroupBox1.Controls.Add(Me.chkQuestionable)
        Me.GroupBox1.Controls.Add(Me.chkSortedRecordsOnly)
        Me.GroupBox1.Controls.Add(Me.chkUncodedOnly)
        Me.GroupBox1.Controls.Add(Me.chkInncorrectOnly)
        Me.GroupBox1.Controls.Add(Me.chkCorrectedOnly)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(271, 268)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Record Selection"
        '
        'chkSortedRecordsOnly
        '
        Me.chkSortedRecordsOnly.BackColor = System.Drawing.Color.White
        Me.chkSortedRecordsOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSortedRecordsOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSortedRecordsOnly.Location = New System.Drawing.Point(17, 229)
        Me.chkSortedRecordsOnly.Name = "chkSortedRecordsOnly"
        Me.chkSortedRecordsOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSortedRecordsOnly.Size = New System.Drawing.Size(225, 21)
        Me.chkSortedRecordsOnly.TabIndex = 8
        Me.chkSortedRecordsOnly.Text = "Only sorted records"
        Me.chkSortedRecordsOnly.UseVisualStyleBackColor = False
        Me.chkSortedRecordsOnly.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkOrgOrder)
        Me.GroupBox2.Controls.Add(Me.chkBundleReverse)
        Me.GroupBox2.Controls.Add(Me.chkReverseSortOrder)
        Me.GroupBox2.Controls.Add(Me.chkUnSortedEnd)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 284)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(274, 154)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Export Order"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkUseImportedFieldNames)
        Me.GroupBox3.Controls.Add(Me.chkCorrectionFields)
        Me.GroupBox3.Controls.Add(Me.chkAddAddressComponents)
        Me.GroupBox3.Controls.Add(Me.chkAddStatus)
        Me.GroupBox3.Controls.Add(Me.cmdEditExport)
        Me.GroupBox3.Controls.Add(Me.ChkChooseExport)
        Me.GroupBox3.Controls.Add(Me.cmdExtraFields)
        Me.GroupBox3.Controls.Add(Me.chkLeadingZeros)
        Me.GroupBox3.Controls.Add(Me.chkIncludeAll)
        Me.GroupBox3.Controls.Add(Me.chkOriginalAdd)
        Me.GroupBox3.Controls.Add(Me.chkExtraControlFields)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(289, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(251, 360)
        Me.GroupBox3.TabIndex = 48
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Field Selection"
        '
        'chkCorrectionFields
        '
        Me.chkCorrectionFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCorrectionFields.BackColor = System.Drawing.Color.White
        Me.chkCorrectionFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrectionFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCorrectionFields.Location = New System.Drawing.Point(17, 221)
        Me.chkCorrectionFields.Name = "chkCorrectionFields"
        Me.chkCorrectionFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrectionFields.Size = New System.Drawing.Size(225, 21)
        Me.chkCorrectionFields.TabIndex = 32
        Me.chkCorrectionFields.Text = "Add Correction Fields"
        Me.chkCorrectionFields.UseVisualStyleBackColor = False
        '
        'chkAddAddressComponents
        '
        Me.chkAddAddressComponents.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAddAddressComponents.BackColor = System.Drawing.Color.White
        Me.chkAddAddressComponents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddAddressComponents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddAddressComponents.Location = New System.Drawing.Point(17, 279)
        Me.chkAddAddressComponents.Name = "chkAddAddressComponents"
        Me.chkAddAddressComponents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddAddressComponents.Size = New System.Drawing.Size(225, 21)
        Me.chkAddAddressComponents.TabIndex = 34
        Me.chkAddAddressComponents.Text = "Add Address Components"
        Me.chkAddAddressComponents.UseVisualStyleBackColor = False
        '
        'chkAddStatus
        '
        Me.chkAddStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAddStatus.BackColor = System.Drawing.Color.White
        Me.chkAddStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddStatus.Location = New System.Drawing.Point(17, 250)
        Me.chkAddStatus.Name = "chkAddStatus"
        Me.chkAddStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddStatus.Size = New System.Drawing.Size(225, 21)
        Me.chkAddStatus.TabIndex = 33
        Me.chkAddStatus.Text = "Add Status and Comment"
        Me.chkAddStatus.UseVisualStyleBackColor = False
        '
        'cmdEditExport
        '
        Me.cmdEditExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEditExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdEditExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditExport.Enabled = False
        Me.cmdEditExport.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditExport.ForeColor = System.Drawing.Color.White
        Me.cmdEditExport.Location = New System.Drawing.Point(38, 327)
        Me.cmdEditExport.Name = "cmdEditExport"
        Me.cmdEditExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditExport.Size = New System.Drawing.Size(137, 24)
        Me.cmdEditExport.TabIndex = 36
        Me.cmdEditExport.Text = "Edit Fields"
        Me.cmdEditExport.UseVisualStyleBackColor = False
        '
        'ChkChooseExport
        '
        Me.ChkChooseExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkChooseExport.BackColor = System.Drawing.Color.White
        Me.ChkChooseExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkChooseExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkChooseExport.Location = New System.Drawing.Point(17, 308)
        Me.ChkChooseExport.Name = "ChkChooseExport"
        Me.ChkChooseExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkChooseExport.Size = New System.Drawing.Size(225, 21)
        Me.ChkChooseExport.TabIndex = 35
        Me.ChkChooseExport.Text = "Choose Export Fields"
        Me.ChkChooseExport.UseVisualStyleBackColor = False
        '
        'cmdExtraFields
        '
        Me.cmdExtraFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExtraFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExtraFields.Enabled = False
        Me.cmdExtraFields.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExtraFields.ForeColor = System.Drawing.Color.White
        Me.cmdExtraFields.Location = New System.Drawing.Point(38, 49)
        Me.cmdExtraFields.Name = "cmdExtraFields"
        Me.cmdExtraFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExtraFields.Size = New System.Drawing.Size(129, 25)
        Me.cmdExtraFields.TabIndex = 28
        Me.cmdExtraFields.Text = "Choose Fields"
        Me.cmdExtraFields.UseVisualStyleBackColor = False
        '
        'chkLeadingZeros
        '
        Me.chkLeadingZeros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLeadingZeros.BackColor = System.Drawing.Color.White
        Me.chkLeadingZeros.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLeadingZeros.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLeadingZeros.Location = New System.Drawing.Point(17, 192)
        Me.chkLeadingZeros.Name = "chkLeadingZeros"
        Me.chkLeadingZeros.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLeadingZeros.Size = New System.Drawing.Size(225, 21)
        Me.chkLeadingZeros.TabIndex = 31
        Me.chkLeadingZeros.Text = "Add Leading Zeros to ListOrder"
        Me.chkLeadingZeros.UseVisualStyleBackColor = False
        '
        'chkIncludeAll
        '
        Me.chkIncludeAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeAll.BackColor = System.Drawing.Color.White
        Me.chkIncludeAll.Checked = True
        Me.chkIncludeAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncludeAll.Location = New System.Drawing.Point(17, 143)
        Me.chkIncludeAll.Name = "chkIncludeAll"
        Me.chkIncludeAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeAll.Size = New System.Drawing.Size(225, 41)
        Me.chkIncludeAll.TabIndex = 30
        Me.chkIncludeAll.Text = "Include all other fields from original database"
        Me.chkIncludeAll.UseVisualStyleBackColor = False
        '
        'chkOriginalAdd
        '
        Me.chkOriginalAdd.BackColor = System.Drawing.Color.White
        Me.chkOriginalAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOriginalAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOriginalAdd.Location = New System.Drawing.Point(17, 82)
        Me.chkOriginalAdd.Name = "chkOriginalAdd"
        Me.chkOriginalAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOriginalAdd.Size = New System.Drawing.Size(225, 21)
        Me.chkOriginalAdd.TabIndex = 29
        Me.chkOriginalAdd.Text = "Add Original Address Fields"
        Me.chkOriginalAdd.UseVisualStyleBackColor = False
        '
        'chkExtraControlFields
        '
        Me.chkExtraControlFields.BackColor = System.Drawing.Color.White
        Me.chkExtraControlFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExtraControlFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExtraControlFields.Location = New System.Drawing.Point(17, 28)
        Me.chkExtraControlFields.Name = "chkExtraControlFields"
        Me.chkExtraControlFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExtraControlFields.Size = New System.Drawing.Size(225, 21)
        Me.chkExtraControlFields.TabIndex = 27
        Me.chkExtraControlFields.Text = "Extra Control Fields"
        Me.chkExtraControlFields.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.frmMoveUpdatePurged)
        Me.GroupBox4.Controls.Add(Me.chkCertExport)
        Me.GroupBox4.Controls.Add(Me.chkAuditLog)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(546, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(251, 194)
        Me.GroupBox4.TabIndex = 49
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Include Records"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.White
        Me.GroupBox5.Controls.Add(Me.chkQRCodeNewLine)
        Me.GroupBox5.Controls.Add(Me.frmDBase)
        Me.GroupBox5.Controls.Add(Me.lblDelimiter)
        Me.GroupBox5.Controls.Add(Me.DBType)
        Me.GroupBox5.Controls.Add(Me.txtDelimiter)
        Me.GroupBox5.Controls.Add(Me.Frame1)
        Me.GroupBox5.Controls.Add(Me.chkSurroundWitQuotes)
        Me.GroupBox5.Controls.Add(Me.chkExportColumnHeaders)
        Me.GroupBox5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(546, 205)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(251, 251)
        Me.GroupBox5.TabIndex = 50
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Export Type"
        '
        'chkQRCodeNewLine
        '
        Me.chkQRCodeNewLine.Location = New System.Drawing.Point(13, 42)
        Me.chkQRCodeNewLine.Name = "chkQRCodeNewLine"
        Me.chkQRCodeNewLine.Size = New System.Drawing.Size(208, 36)
        Me.chkQRCodeNewLine.TabIndex = 43
        Me.chkQRCodeNewLine.Text = "Export QR Code with new line characters"
        Me.chkQRCodeNewLine.UseVisualStyleBackColor = True
        Me.chkQRCodeNewLine.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(7, 462)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(793, 17)
        Me.ProgressBar1.TabIndex = 41
        Me.ProgressBar1.Visible = False
        '
        'lblPbarInfo
        '
        Me.lblPbarInfo.AutoSize = True
        Me.lblPbarInfo.Location = New System.Drawing.Point(7, 446)
        Me.lblPbarInfo.Name = "lblPbarInfo"
        Me.lblPbarInfo.Size = New System.Drawing.Size(122, 13)
        Me.lblPbarInfo.TabIndex = 51
        Me.lblPbarInfo.Text = "Progress Bar Information"
        Me.lblPbarInfo.Visible = False
        '
        'chkUseImportedFieldNames
        '
        Me.chkUseImportedFieldNames.BackColor = System.Drawing.Color.White
        Me.chkUseImportedFieldNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseImportedFieldNames.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseImportedFieldNames.Location = New System.Drawing.Point(17, 115)
        Me.chkUseImportedFieldNames.Name = "chkUseImportedFieldNames"
        Me.chkUseImportedFieldNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseImportedFieldNames.Size = New System.Drawing.Size(225, 21)
        Me.chkUseImportedFieldNames.TabIndex = 37
        Me.chkUseImportedFieldNames.Text = "Use Imported Field Names"
        Me.chkUseImportedFieldNames.UseVisualStyleBackColor = False
        '
        'FormExportDatabase2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(807, 516)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblPbarInfo)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkiAddressInternal)
        Me.Controls.Add(Me.cmdExportODBC)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdExport)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormExportDatabase2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Database"
        Me.frmMoveUpdatePurged.ResumeLayout(False)
        Me.frmDBase.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Public WithEvents chkCorrectionFields As System.Windows.Forms.CheckBox
	Public WithEvents chkAddAddressComponents As System.Windows.Forms.CheckBox
	Public WithEvents chkAddStatus As System.Windows.Forms.CheckBox
	Public WithEvents ChkChooseExport As System.Windows.Forms.CheckBox
    Public WithEvents cmdExtraFields As System.Windows.Forms.Button
    Public WithEvents chkLeadingZeros As System.Windows.Forms.CheckBox
	Public WithEvents chkIncludeAll As System.Windows.Forms.CheckBox
	Public WithEvents chkOriginalAdd As System.Windows.Forms.CheckBox
	Public WithEvents chkExtraControlFields As System.Windows.Forms.CheckBox
    Public WithEvents cmdEditExport As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkQRCodeNewLine As CheckBox
    Friend WithEvents lblPbarInfo As Label
    Public WithEvents chkSortedRecordsOnly As CheckBox
    Public WithEvents chkUseImportedFieldNames As CheckBox
#End Region
End Class
