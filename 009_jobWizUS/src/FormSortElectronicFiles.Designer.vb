Partial Class FormSortElectronicFiles
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSortElectronicFiles))
		Me.frmElectronicOptions = New System.Windows.Forms.Panel
		Me.frmMoveUpdate = New System.Windows.Forms.GroupBox
		Me.optMUNone = New System.Windows.Forms.RadioButton
		Me.optMUACS = New System.Windows.Forms.RadioButton
		Me.optMUNcoa = New System.Windows.Forms.RadioButton
		Me.optMUNewList = New System.Windows.Forms.RadioButton
		Me.optMUASE = New System.Windows.Forms.RadioButton
		Me.optMUMultiple = New System.Windows.Forms.RadioButton
		Me.optMUNotNeeded = New System.Windows.Forms.RadioButton
		Me.optMUOneCodeACS = New System.Windows.Forms.RadioButton
		Me.frmFullService = New System.Windows.Forms.GroupBox
		Me.optFSFullService = New System.Windows.Forms.RadioButton
		Me.optFSNone = New System.Windows.Forms.RadioButton
		Me.frmSTC = New System.Windows.Forms.GroupBox
		Me.txtSTCB = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.chkESSignatureConfirmation = New System.Windows.Forms.CheckBox
		Me.chkESTracking = New System.Windows.Forms.CheckBox
		Me.chkESInsurance = New System.Windows.Forms.CheckBox
		Me.txtInsuranceValue = New System.Windows.Forms.TextBox
		Me.cmdSTCHelp = New System.Windows.Forms.Button
		Me.txtSTCF = New System.Windows.Forms.TextBox
		Me.cmdSTCBrowse = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.frmMailDatID = New System.Windows.Forms.Panel
		Me.frmMDRequired = New System.Windows.Forms.GroupBox
		Me.cmdMailDatBrowse = New System.Windows.Forms.Button
		Me.txtBrowseMailDat = New System.Windows.Forms.TextBox
		Me.txtCRID = New System.Windows.Forms.TextBox
		Me.txtTransactionID = New System.Windows.Forms.TextBox
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.frmMDOptional = New System.Windows.Forms.GroupBox
		Me.txtTruckDispatchNumber = New System.Windows.Forms.TextBox
		Me.txtTransportationCarrierID = New System.Windows.Forms.TextBox
		Me.txtCSAAgreementID = New System.Windows.Forms.TextBox
		Me.txtMachineID = New System.Windows.Forms.TextBox
		Me.txtCustRef = New System.Windows.Forms.TextBox
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.lblCustRef = New System.Windows.Forms.Label
		Me.frmCustomOptions = New System.Windows.Forms.Panel
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.txtPackageRestrictionComments = New System.Windows.Forms.TextBox
		Me.txtCertificateNumber = New System.Windows.Forms.TextBox
		Me.txtTotalPackageValue = New System.Windows.Forms.TextBox
		Me.cmbPFC = New System.Windows.Forms.ComboBox
		Me.cmbPackageRestrictions = New System.Windows.Forms.ComboBox
		Me.cmbDescriptionOfPackage = New System.Windows.Forms.ComboBox
		Me.chkDoCustoms = New System.Windows.Forms.CheckBox
		Me.lblPackageValue = New System.Windows.Forms.Label
		Me.lblDescriptionOfPackage = New System.Windows.Forms.Label
		Me.txtCustomsReferenceNumber = New System.Windows.Forms.TextBox
		Me.lblPackageRestrictions = New System.Windows.Forms.Label
		Me.txtInvoiceNumber = New System.Windows.Forms.TextBox
		Me.lblCertificateNumber = New System.Windows.Forms.Label
		Me.lblInvoiceNumber = New System.Windows.Forms.Label
		Me.lblPFC = New System.Windows.Forms.Label
		Me.lblCustomsReferenceNumber = New System.Windows.Forms.Label
		Me.txtContentComments = New System.Windows.Forms.TextBox
		Me.frmShippingServices = New System.Windows.Forms.Panel
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.lblSSFInfo = New System.Windows.Forms.Label
		Me.txtBrowseSSF = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.cmdSSFBrowse = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.cmbFourthPartyCustomer = New System.Windows.Forms.ComboBox
		Me.cmbFourthPartyMailerID = New System.Windows.Forms.ComboBox
		Me.chkSendToPreparedFor = New System.Windows.Forms.CheckBox
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.frmCustomImporters = New System.Windows.Forms.Panel
		Me.grpCustomsImporter = New System.Windows.Forms.GroupBox
		Me.txtExportLicense = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtImportersEmailAddress = New System.Windows.Forms.TextBox
		Me.txtImportersFaxNumber = New System.Windows.Forms.TextBox
		Me.txtImportersTelephoneNumber = New System.Windows.Forms.TextBox
		Me.txtImportersReference = New System.Windows.Forms.TextBox
		Me.cmbImportersReferenceType = New System.Windows.Forms.ComboBox
		Me.lblImportersReferenceType = New System.Windows.Forms.Label
		Me.lblImportersReference = New System.Windows.Forms.Label
		Me.lblImportersTelephoneNumber = New System.Windows.Forms.Label
		Me.lblImportersFaxNumber = New System.Windows.Forms.Label
		Me.lblImportersEmailAddress = New System.Windows.Forms.Label
		Me.frmCustomArticles = New System.Windows.Forms.Panel
		Me.grpCustomsFormArticles = New System.Windows.Forms.GroupBox
		Me.txtArticleWeight = New System.Windows.Forms.TextBox
		Me.txtArticleValue = New System.Windows.Forms.TextBox
		Me.lstItems = New System.Windows.Forms.ListBox
		Me.txtCustomsDescription = New System.Windows.Forms.TextBox
		Me.txtCustomsCategoryArticle = New System.Windows.Forms.TextBox
		Me.lblCustomsCategoryArticle = New System.Windows.Forms.Label
		Me.cmdRemoveItem = New System.Windows.Forms.Button
		Me.lblCustomsDescription = New System.Windows.Forms.Label
		Me.cmdAddItem = New System.Windows.Forms.Button
		Me.lblArticleValue = New System.Windows.Forms.Label
		Me.lblArticleWeight = New System.Windows.Forms.Label
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.picBack = New System.Windows.Forms.PictureBox
		Me.cmdBack = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.Picture1 = New System.Windows.Forms.Panel
		Me.lblInstructions = New System.Windows.Forms.Label
		Me.frmElectronicOptions.SuspendLayout()
		Me.frmMoveUpdate.SuspendLayout()
		Me.frmFullService.SuspendLayout()
		Me.frmSTC.SuspendLayout()
		Me.frmMailDatID.SuspendLayout()
		Me.frmMDRequired.SuspendLayout()
		Me.frmMDOptional.SuspendLayout()
		Me.frmCustomOptions.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.frmShippingServices.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.frmCustomImporters.SuspendLayout()
		Me.grpCustomsImporter.SuspendLayout()
		Me.frmCustomArticles.SuspendLayout()
		Me.grpCustomsFormArticles.SuspendLayout()
		CType(Me.picBack, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Picture1.SuspendLayout()
		Me.SuspendLayout()
		'
		'frmElectronicOptions
		'
		Me.frmElectronicOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmElectronicOptions.Controls.Add(Me.frmMoveUpdate)
		Me.frmElectronicOptions.Controls.Add(Me.frmFullService)
		Me.frmElectronicOptions.Controls.Add(Me.frmSTC)
		Me.frmElectronicOptions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmElectronicOptions.Location = New System.Drawing.Point(10, 87)
		Me.frmElectronicOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmElectronicOptions.Name = "frmElectronicOptions"
		Me.frmElectronicOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmElectronicOptions.Size = New System.Drawing.Size(469, 280)
		Me.frmElectronicOptions.TabIndex = 0
		'
		'frmMoveUpdate
		'
		Me.frmMoveUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmMoveUpdate.Controls.Add(Me.optMUNone)
		Me.frmMoveUpdate.Controls.Add(Me.optMUACS)
		Me.frmMoveUpdate.Controls.Add(Me.optMUNcoa)
		Me.frmMoveUpdate.Controls.Add(Me.optMUNewList)
		Me.frmMoveUpdate.Controls.Add(Me.optMUASE)
		Me.frmMoveUpdate.Controls.Add(Me.optMUMultiple)
		Me.frmMoveUpdate.Controls.Add(Me.optMUNotNeeded)
		Me.frmMoveUpdate.Controls.Add(Me.optMUOneCodeACS)
		Me.frmMoveUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmMoveUpdate.Location = New System.Drawing.Point(9, 55)
		Me.frmMoveUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmMoveUpdate.Name = "frmMoveUpdate"
		Me.frmMoveUpdate.Padding = New System.Windows.Forms.Padding(0)
		Me.frmMoveUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmMoveUpdate.Size = New System.Drawing.Size(453, 89)
		Me.frmMoveUpdate.TabIndex = 19
		Me.frmMoveUpdate.TabStop = False
		Me.frmMoveUpdate.Text = "Move Update Method"
		'
		'optMUNone
		'
		Me.optMUNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMUNone.Checked = True
		Me.optMUNone.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMUNone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMUNone.Location = New System.Drawing.Point(9, 20)
		Me.optMUNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMUNone.Name = "optMUNone"
		Me.optMUNone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMUNone.Size = New System.Drawing.Size(113, 21)
		Me.optMUNone.TabIndex = 7
		Me.optMUNone.TabStop = True
		Me.optMUNone.Text = "None"
		Me.optMUNone.UseVisualStyleBackColor = False
		'
		'optMUACS
		'
		Me.optMUACS.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMUACS.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMUACS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMUACS.Location = New System.Drawing.Point(9, 60)
		Me.optMUACS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMUACS.Name = "optMUACS"
		Me.optMUACS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMUACS.Size = New System.Drawing.Size(113, 21)
		Me.optMUACS.TabIndex = 9
		Me.optMUACS.TabStop = True
		Me.optMUACS.Text = "ACS"
		Me.optMUACS.UseVisualStyleBackColor = False
		'
		'optMUNcoa
		'
		Me.optMUNcoa.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMUNcoa.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMUNcoa.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMUNcoa.Location = New System.Drawing.Point(9, 40)
		Me.optMUNcoa.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMUNcoa.Name = "optMUNcoa"
		Me.optMUNcoa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMUNcoa.Size = New System.Drawing.Size(113, 21)
		Me.optMUNcoa.TabIndex = 8
		Me.optMUNcoa.TabStop = True
		Me.optMUNcoa.Text = "NCOA"
		Me.optMUNcoa.UseVisualStyleBackColor = False
		'
		'optMUNewList
		'
		Me.optMUNewList.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMUNewList.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMUNewList.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMUNewList.Location = New System.Drawing.Point(138, 40)
		Me.optMUNewList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMUNewList.Name = "optMUNewList"
		Me.optMUNewList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMUNewList.Size = New System.Drawing.Size(113, 21)
		Me.optMUNewList.TabIndex = 11
		Me.optMUNewList.TabStop = True
		Me.optMUNewList.Text = "100% New List"
		Me.ToolTip1.SetToolTip(Me.optMUNewList, "Mailer Move Update Process Certification / Alternative method(99% rule, legal res" & _
				"traint, 100% newly acquired from addressee)")
		Me.optMUNewList.UseVisualStyleBackColor = False
		'
		'optMUASE
		'
		Me.optMUASE.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMUASE.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMUASE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMUASE.Location = New System.Drawing.Point(138, 60)
		Me.optMUASE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMUASE.Name = "optMUASE"
		Me.optMUASE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMUASE.Size = New System.Drawing.Size(113, 21)
		Me.optMUASE.TabIndex = 12
		Me.optMUASE.TabStop = True
		Me.optMUASE.Text = "A. S. E."
		Me.ToolTip1.SetToolTip(Me.optMUASE, "Ancillary Service Endorsements")
		Me.optMUASE.UseVisualStyleBackColor = False
		'
		'optMUMultiple
		'
		Me.optMUMultiple.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMUMultiple.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMUMultiple.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMUMultiple.Location = New System.Drawing.Point(267, 20)
		Me.optMUMultiple.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMUMultiple.Name = "optMUMultiple"
		Me.optMUMultiple.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMUMultiple.Size = New System.Drawing.Size(113, 21)
		Me.optMUMultiple.TabIndex = 13
		Me.optMUMultiple.TabStop = True
		Me.optMUMultiple.Text = "Multiple"
		Me.optMUMultiple.UseVisualStyleBackColor = False
		'
		'optMUNotNeeded
		'
		Me.optMUNotNeeded.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMUNotNeeded.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMUNotNeeded.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMUNotNeeded.Location = New System.Drawing.Point(138, 20)
		Me.optMUNotNeeded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMUNotNeeded.Name = "optMUNotNeeded"
		Me.optMUNotNeeded.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMUNotNeeded.Size = New System.Drawing.Size(113, 21)
		Me.optMUNotNeeded.TabIndex = 10
		Me.optMUNotNeeded.TabStop = True
		Me.optMUNotNeeded.Text = "Not Needed"
		Me.ToolTip1.SetToolTip(Me.optMUNotNeeded, "Simplified/Occupant/Exceptional/Alternative Address Format - No move update metho" & _
				"d needed for this code.")
		Me.optMUNotNeeded.UseVisualStyleBackColor = False
		'
		'optMUOneCodeACS
		'
		Me.optMUOneCodeACS.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optMUOneCodeACS.Cursor = System.Windows.Forms.Cursors.Default
		Me.optMUOneCodeACS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optMUOneCodeACS.Location = New System.Drawing.Point(267, 40)
		Me.optMUOneCodeACS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optMUOneCodeACS.Name = "optMUOneCodeACS"
		Me.optMUOneCodeACS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optMUOneCodeACS.Size = New System.Drawing.Size(113, 21)
		Me.optMUOneCodeACS.TabIndex = 14
		Me.optMUOneCodeACS.TabStop = True
		Me.optMUOneCodeACS.Text = "OneCode ACS"
		Me.optMUOneCodeACS.UseVisualStyleBackColor = False
		'
		'frmFullService
		'
		Me.frmFullService.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmFullService.Controls.Add(Me.optFSFullService)
		Me.frmFullService.Controls.Add(Me.optFSNone)
		Me.frmFullService.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmFullService.Location = New System.Drawing.Point(9, 5)
		Me.frmFullService.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmFullService.Name = "frmFullService"
		Me.frmFullService.Padding = New System.Windows.Forms.Padding(0)
		Me.frmFullService.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmFullService.Size = New System.Drawing.Size(453, 50)
		Me.frmFullService.TabIndex = 4
		Me.frmFullService.TabStop = False
		Me.frmFullService.Text = "Full Service"
		'
		'optFSFullService
		'
		Me.optFSFullService.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optFSFullService.Cursor = System.Windows.Forms.Cursors.Default
		Me.optFSFullService.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optFSFullService.Location = New System.Drawing.Point(196, 20)
		Me.optFSFullService.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optFSFullService.Name = "optFSFullService"
		Me.optFSFullService.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optFSFullService.Size = New System.Drawing.Size(132, 21)
		Me.optFSFullService.TabIndex = 6
		Me.optFSFullService.TabStop = True
		Me.optFSFullService.Text = "Full Service"
		Me.optFSFullService.UseVisualStyleBackColor = False
		'
		'optFSNone
		'
		Me.optFSNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.optFSNone.Checked = True
		Me.optFSNone.Cursor = System.Windows.Forms.Cursors.Default
		Me.optFSNone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optFSNone.Location = New System.Drawing.Point(19, 20)
		Me.optFSNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optFSNone.Name = "optFSNone"
		Me.optFSNone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optFSNone.Size = New System.Drawing.Size(141, 21)
		Me.optFSNone.TabIndex = 5
		Me.optFSNone.TabStop = True
		Me.optFSNone.Text = "Basic Service"
		Me.optFSNone.UseVisualStyleBackColor = False
		'
		'frmSTC
		'
		Me.frmSTC.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmSTC.Controls.Add(Me.txtSTCB)
		Me.frmSTC.Controls.Add(Me.Label4)
		Me.frmSTC.Controls.Add(Me.chkESSignatureConfirmation)
		Me.frmSTC.Controls.Add(Me.chkESTracking)
		Me.frmSTC.Controls.Add(Me.chkESInsurance)
		Me.frmSTC.Controls.Add(Me.txtInsuranceValue)
		Me.frmSTC.Controls.Add(Me.cmdSTCHelp)
		Me.frmSTC.Controls.Add(Me.txtSTCF)
		Me.frmSTC.Controls.Add(Me.cmdSTCBrowse)
		Me.frmSTC.Controls.Add(Me.Label1)
		Me.frmSTC.Controls.Add(Me.Label16)
		Me.frmSTC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmSTC.Location = New System.Drawing.Point(9, 152)
		Me.frmSTC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmSTC.Name = "frmSTC"
		Me.frmSTC.Padding = New System.Windows.Forms.Padding(0)
		Me.frmSTC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmSTC.Size = New System.Drawing.Size(453, 124)
		Me.frmSTC.TabIndex = 1
		Me.frmSTC.TabStop = False
		Me.frmSTC.Text = "Service Type"
		'
		'txtSTCB
		'
		Me.txtSTCB.AcceptsReturn = True
		Me.txtSTCB.BackColor = System.Drawing.SystemColors.Window
		Me.txtSTCB.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSTCB.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSTCB.Location = New System.Drawing.Point(6, 95)
		Me.txtSTCB.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtSTCB.MaxLength = 0
		Me.txtSTCB.Name = "txtSTCB"
		Me.txtSTCB.ReadOnly = True
		Me.txtSTCB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSTCB.Size = New System.Drawing.Size(88, 23)
		Me.txtSTCB.TabIndex = 79
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(6, 77)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(140, 21)
		Me.Label4.TabIndex = 78
		Me.Label4.Text = "Basic Service STC"
		'
		'chkESSignatureConfirmation
		'
		Me.chkESSignatureConfirmation.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkESSignatureConfirmation.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkESSignatureConfirmation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkESSignatureConfirmation.Location = New System.Drawing.Point(9, 40)
		Me.chkESSignatureConfirmation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkESSignatureConfirmation.Name = "chkESSignatureConfirmation"
		Me.chkESSignatureConfirmation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkESSignatureConfirmation.Size = New System.Drawing.Size(169, 21)
		Me.chkESSignatureConfirmation.TabIndex = 16
		Me.chkESSignatureConfirmation.Text = "Signature Confirmation"
		Me.chkESSignatureConfirmation.UseVisualStyleBackColor = False
		'
		'chkESTracking
		'
		Me.chkESTracking.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkESTracking.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkESTracking.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkESTracking.Location = New System.Drawing.Point(9, 20)
		Me.chkESTracking.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkESTracking.Name = "chkESTracking"
		Me.chkESTracking.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkESTracking.Size = New System.Drawing.Size(169, 21)
		Me.chkESTracking.TabIndex = 15
		Me.chkESTracking.Text = "USPS Tracking"
		Me.chkESTracking.UseVisualStyleBackColor = False
		'
		'chkESInsurance
		'
		Me.chkESInsurance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkESInsurance.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkESInsurance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkESInsurance.Location = New System.Drawing.Point(215, 20)
		Me.chkESInsurance.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkESInsurance.Name = "chkESInsurance"
		Me.chkESInsurance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkESInsurance.Size = New System.Drawing.Size(169, 21)
		Me.chkESInsurance.TabIndex = 17
		Me.chkESInsurance.Text = "Insurance"
		Me.chkESInsurance.UseVisualStyleBackColor = False
		'
		'txtInsuranceValue
		'
		Me.txtInsuranceValue.AcceptsReturn = True
		Me.txtInsuranceValue.BackColor = System.Drawing.SystemColors.Window
		Me.txtInsuranceValue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtInsuranceValue.Enabled = False
		Me.txtInsuranceValue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtInsuranceValue.Location = New System.Drawing.Point(308, 41)
		Me.txtInsuranceValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtInsuranceValue.MaxLength = 0
		Me.txtInsuranceValue.Name = "txtInsuranceValue"
		Me.txtInsuranceValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtInsuranceValue.Size = New System.Drawing.Size(94, 23)
		Me.txtInsuranceValue.TabIndex = 18
		'
		'cmdSTCHelp
		'
		Me.cmdSTCHelp.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSTCHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSTCHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSTCHelp.Image = CType(resources.GetObject("cmdSTCHelp.Image"), System.Drawing.Image)
		Me.cmdSTCHelp.Location = New System.Drawing.Point(267, 87)
		Me.cmdSTCHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSTCHelp.Name = "cmdSTCHelp"
		Me.cmdSTCHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSTCHelp.Size = New System.Drawing.Size(29, 31)
		Me.cmdSTCHelp.TabIndex = 2
		Me.cmdSTCHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdSTCHelp.UseVisualStyleBackColor = False
		'
		'txtSTCF
		'
		Me.txtSTCF.AcceptsReturn = True
		Me.txtSTCF.BackColor = System.Drawing.SystemColors.Window
		Me.txtSTCF.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSTCF.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSTCF.Location = New System.Drawing.Point(151, 95)
		Me.txtSTCF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtSTCF.MaxLength = 0
		Me.txtSTCF.Name = "txtSTCF"
		Me.txtSTCF.ReadOnly = True
		Me.txtSTCF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSTCF.Size = New System.Drawing.Size(88, 23)
		Me.txtSTCF.TabIndex = 20
		'
		'cmdSTCBrowse
		'
		Me.cmdSTCBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSTCBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSTCBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdSTCBrowse.Location = New System.Drawing.Point(300, 77)
		Me.cmdSTCBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSTCBrowse.Name = "cmdSTCBrowse"
		Me.cmdSTCBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSTCBrowse.Size = New System.Drawing.Size(150, 41)
		Me.cmdSTCBrowse.TabIndex = 22
		Me.cmdSTCBrowse.Text = "Select Code From List"
		Me.cmdSTCBrowse.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(215, 41)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(76, 21)
		Me.Label1.TabIndex = 77
		Me.Label1.Text = "Value (US$)"
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(148, 77)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(140, 21)
		Me.Label16.TabIndex = 3
		Me.Label16.Text = "Full Service STC"
		'
		'frmMailDatID
		'
		Me.frmMailDatID.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmMailDatID.Controls.Add(Me.frmMDRequired)
		Me.frmMailDatID.Controls.Add(Me.frmMDOptional)
		Me.frmMailDatID.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmMailDatID.Location = New System.Drawing.Point(489, 13)
		Me.frmMailDatID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmMailDatID.Name = "frmMailDatID"
		Me.frmMailDatID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmMailDatID.Size = New System.Drawing.Size(469, 280)
		Me.frmMailDatID.TabIndex = 58
		'
		'frmMDRequired
		'
		Me.frmMDRequired.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmMDRequired.Controls.Add(Me.cmdMailDatBrowse)
		Me.frmMDRequired.Controls.Add(Me.txtBrowseMailDat)
		Me.frmMDRequired.Controls.Add(Me.txtCRID)
		Me.frmMDRequired.Controls.Add(Me.txtTransactionID)
		Me.frmMDRequired.Controls.Add(Me.Label22)
		Me.frmMDRequired.Controls.Add(Me.Label13)
		Me.frmMDRequired.Controls.Add(Me.Label12)
		Me.frmMDRequired.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmMDRequired.Location = New System.Drawing.Point(9, 9)
		Me.frmMDRequired.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmMDRequired.Name = "frmMDRequired"
		Me.frmMDRequired.Padding = New System.Windows.Forms.Padding(0)
		Me.frmMDRequired.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmMDRequired.Size = New System.Drawing.Size(453, 111)
		Me.frmMDRequired.TabIndex = 69
		Me.frmMDRequired.TabStop = False
		Me.frmMDRequired.Text = "Required Mail.Dat Information"
		'
		'cmdMailDatBrowse
		'
		Me.cmdMailDatBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdMailDatBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMailDatBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdMailDatBrowse.Location = New System.Drawing.Point(379, 37)
		Me.cmdMailDatBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdMailDatBrowse.Name = "cmdMailDatBrowse"
		Me.cmdMailDatBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMailDatBrowse.Size = New System.Drawing.Size(61, 25)
		Me.cmdMailDatBrowse.TabIndex = 24
		Me.cmdMailDatBrowse.Text = "Browse"
		Me.cmdMailDatBrowse.UseVisualStyleBackColor = False
		'
		'txtBrowseMailDat
		'
		Me.txtBrowseMailDat.AcceptsReturn = True
		Me.txtBrowseMailDat.BackColor = System.Drawing.SystemColors.Window
		Me.txtBrowseMailDat.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBrowseMailDat.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBrowseMailDat.Location = New System.Drawing.Point(9, 39)
		Me.txtBrowseMailDat.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtBrowseMailDat.MaxLength = 0
		Me.txtBrowseMailDat.Name = "txtBrowseMailDat"
		Me.txtBrowseMailDat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBrowseMailDat.Size = New System.Drawing.Size(364, 23)
		Me.txtBrowseMailDat.TabIndex = 23
		'
		'txtCRID
		'
		Me.txtCRID.AcceptsReturn = True
		Me.txtCRID.BackColor = System.Drawing.SystemColors.Window
		Me.txtCRID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCRID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCRID.Location = New System.Drawing.Point(9, 83)
		Me.txtCRID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCRID.MaxLength = 0
		Me.txtCRID.Name = "txtCRID"
		Me.txtCRID.ReadOnly = True
		Me.txtCRID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCRID.Size = New System.Drawing.Size(207, 23)
		Me.txtCRID.TabIndex = 25
		'
		'txtTransactionID
		'
		Me.txtTransactionID.AcceptsReturn = True
		Me.txtTransactionID.BackColor = System.Drawing.SystemColors.Window
		Me.txtTransactionID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTransactionID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTransactionID.Location = New System.Drawing.Point(233, 83)
		Me.txtTransactionID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtTransactionID.MaxLength = 0
		Me.txtTransactionID.Name = "txtTransactionID"
		Me.txtTransactionID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTransactionID.Size = New System.Drawing.Size(207, 23)
		Me.txtTransactionID.TabIndex = 26
		Me.ToolTip1.SetToolTip(Me.txtTransactionID, "A 4 digit ID to identify your mailing, must be unique within 24 hours.")
		'
		'Label22
		'
		Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label22.Location = New System.Drawing.Point(9, 20)
		Me.Label22.Name = "Label22"
		Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label22.Size = New System.Drawing.Size(104, 21)
		Me.Label22.TabIndex = 72
		Me.Label22.Text = "Save Path"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(9, 65)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(150, 21)
		Me.Label13.TabIndex = 71
		Me.Label13.Text = "Customer Registration ID"
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(233, 65)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(178, 21)
		Me.Label12.TabIndex = 70
		Me.Label12.Text = "Job/Transaction ID"
		'
		'frmMDOptional
		'
		Me.frmMDOptional.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmMDOptional.Controls.Add(Me.txtTruckDispatchNumber)
		Me.frmMDOptional.Controls.Add(Me.txtTransportationCarrierID)
		Me.frmMDOptional.Controls.Add(Me.txtCSAAgreementID)
		Me.frmMDOptional.Controls.Add(Me.txtMachineID)
		Me.frmMDOptional.Controls.Add(Me.txtCustRef)
		Me.frmMDOptional.Controls.Add(Me.Label18)
		Me.frmMDOptional.Controls.Add(Me.Label17)
		Me.frmMDOptional.Controls.Add(Me.Label14)
		Me.frmMDOptional.Controls.Add(Me.Label23)
		Me.frmMDOptional.Controls.Add(Me.lblCustRef)
		Me.frmMDOptional.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmMDOptional.Location = New System.Drawing.Point(9, 124)
		Me.frmMDOptional.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmMDOptional.Name = "frmMDOptional"
		Me.frmMDOptional.Padding = New System.Windows.Forms.Padding(0)
		Me.frmMDOptional.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmMDOptional.Size = New System.Drawing.Size(453, 150)
		Me.frmMDOptional.TabIndex = 60
		Me.frmMDOptional.TabStop = False
		Me.frmMDOptional.Text = "Optional Mail.Dat Information"
		'
		'txtTruckDispatchNumber
		'
		Me.txtTruckDispatchNumber.AcceptsReturn = True
		Me.txtTruckDispatchNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtTruckDispatchNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTruckDispatchNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTruckDispatchNumber.Location = New System.Drawing.Point(233, 85)
		Me.txtTruckDispatchNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtTruckDispatchNumber.MaxLength = 0
		Me.txtTruckDispatchNumber.Name = "txtTruckDispatchNumber"
		Me.txtTruckDispatchNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTruckDispatchNumber.Size = New System.Drawing.Size(207, 23)
		Me.txtTruckDispatchNumber.TabIndex = 30
		'
		'txtTransportationCarrierID
		'
		Me.txtTransportationCarrierID.AcceptsReturn = True
		Me.txtTransportationCarrierID.BackColor = System.Drawing.SystemColors.Window
		Me.txtTransportationCarrierID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTransportationCarrierID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTransportationCarrierID.Location = New System.Drawing.Point(9, 85)
		Me.txtTransportationCarrierID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtTransportationCarrierID.MaxLength = 0
		Me.txtTransportationCarrierID.Name = "txtTransportationCarrierID"
		Me.txtTransportationCarrierID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTransportationCarrierID.Size = New System.Drawing.Size(207, 23)
		Me.txtTransportationCarrierID.TabIndex = 28
		'
		'txtCSAAgreementID
		'
		Me.txtCSAAgreementID.AcceptsReturn = True
		Me.txtCSAAgreementID.BackColor = System.Drawing.SystemColors.Window
		Me.txtCSAAgreementID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCSAAgreementID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCSAAgreementID.Location = New System.Drawing.Point(233, 38)
		Me.txtCSAAgreementID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCSAAgreementID.MaxLength = 0
		Me.txtCSAAgreementID.Name = "txtCSAAgreementID"
		Me.txtCSAAgreementID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCSAAgreementID.Size = New System.Drawing.Size(207, 23)
		Me.txtCSAAgreementID.TabIndex = 29
		'
		'txtMachineID
		'
		Me.txtMachineID.AcceptsReturn = True
		Me.txtMachineID.BackColor = System.Drawing.SystemColors.Window
		Me.txtMachineID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMachineID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMachineID.Location = New System.Drawing.Point(9, 38)
		Me.txtMachineID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtMachineID.MaxLength = 0
		Me.txtMachineID.Name = "txtMachineID"
		Me.txtMachineID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMachineID.Size = New System.Drawing.Size(207, 23)
		Me.txtMachineID.TabIndex = 27
		'
		'txtCustRef
		'
		Me.txtCustRef.AcceptsReturn = True
		Me.txtCustRef.BackColor = System.Drawing.SystemColors.Window
		Me.txtCustRef.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCustRef.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCustRef.Location = New System.Drawing.Point(233, 120)
		Me.txtCustRef.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCustRef.MaxLength = 40
		Me.txtCustRef.Name = "txtCustRef"
		Me.txtCustRef.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCustRef.Size = New System.Drawing.Size(207, 23)
		Me.txtCustRef.TabIndex = 31
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(233, 65)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(178, 21)
		Me.Label18.TabIndex = 68
		Me.Label18.Text = "Truck or Dispatch Number"
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(9, 65)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(178, 21)
		Me.Label17.TabIndex = 67
		Me.Label17.Text = "Transportation Carrier ID"
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(233, 20)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(178, 21)
		Me.Label14.TabIndex = 66
		Me.Label14.Text = "CSA Agreement ID"
		'
		'Label23
		'
		Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label23.Location = New System.Drawing.Point(9, 20)
		Me.Label23.Name = "Label23"
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(178, 21)
		Me.Label23.TabIndex = 64
		Me.Label23.Text = "Barcode Printer Identifier"
		'
		'lblCustRef
		'
		Me.lblCustRef.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblCustRef.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCustRef.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCustRef.Location = New System.Drawing.Point(38, 120)
		Me.lblCustRef.Name = "lblCustRef"
		Me.lblCustRef.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCustRef.Size = New System.Drawing.Size(178, 21)
		Me.lblCustRef.TabIndex = 62
		Me.lblCustRef.Text = "Customer Reference #"
		Me.lblCustRef.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'frmCustomOptions
		'
		Me.frmCustomOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmCustomOptions.Controls.Add(Me.GroupBox2)
		Me.frmCustomOptions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmCustomOptions.Location = New System.Drawing.Point(489, 401)
		Me.frmCustomOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmCustomOptions.Name = "frmCustomOptions"
		Me.frmCustomOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmCustomOptions.Size = New System.Drawing.Size(469, 280)
		Me.frmCustomOptions.TabIndex = 80
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.txtPackageRestrictionComments)
		Me.GroupBox2.Controls.Add(Me.txtCertificateNumber)
		Me.GroupBox2.Controls.Add(Me.txtTotalPackageValue)
		Me.GroupBox2.Controls.Add(Me.cmbPFC)
		Me.GroupBox2.Controls.Add(Me.cmbPackageRestrictions)
		Me.GroupBox2.Controls.Add(Me.cmbDescriptionOfPackage)
		Me.GroupBox2.Controls.Add(Me.chkDoCustoms)
		Me.GroupBox2.Controls.Add(Me.lblPackageValue)
		Me.GroupBox2.Controls.Add(Me.lblDescriptionOfPackage)
		Me.GroupBox2.Controls.Add(Me.txtCustomsReferenceNumber)
		Me.GroupBox2.Controls.Add(Me.lblPackageRestrictions)
		Me.GroupBox2.Controls.Add(Me.txtInvoiceNumber)
		Me.GroupBox2.Controls.Add(Me.lblCertificateNumber)
		Me.GroupBox2.Controls.Add(Me.lblInvoiceNumber)
		Me.GroupBox2.Controls.Add(Me.lblPFC)
		Me.GroupBox2.Controls.Add(Me.lblCustomsReferenceNumber)
		Me.GroupBox2.Controls.Add(Me.txtContentComments)
		Me.GroupBox2.Location = New System.Drawing.Point(9, 5)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(453, 268)
		Me.GroupBox2.TabIndex = 102
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Customs Form Options"
		'
		'txtPackageRestrictionComments
		'
		Me.txtPackageRestrictionComments.AcceptsReturn = True
		Me.txtPackageRestrictionComments.BackColor = System.Drawing.SystemColors.Window
		Me.txtPackageRestrictionComments.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPackageRestrictionComments.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPackageRestrictionComments.Location = New System.Drawing.Point(6, 240)
		Me.txtPackageRestrictionComments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtPackageRestrictionComments.MaxLength = 25
		Me.txtPackageRestrictionComments.Name = "txtPackageRestrictionComments"
		Me.txtPackageRestrictionComments.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPackageRestrictionComments.Size = New System.Drawing.Size(441, 23)
		Me.txtPackageRestrictionComments.TabIndex = 45
		Me.txtPackageRestrictionComments.Text = "Comments" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		'
		'txtCertificateNumber
		'
		Me.txtCertificateNumber.AcceptsReturn = True
		Me.txtCertificateNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtCertificateNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCertificateNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCertificateNumber.Location = New System.Drawing.Point(236, 52)
		Me.txtCertificateNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCertificateNumber.MaxLength = 12
		Me.txtCertificateNumber.Name = "txtCertificateNumber"
		Me.txtCertificateNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCertificateNumber.Size = New System.Drawing.Size(211, 23)
		Me.txtCertificateNumber.TabIndex = 39
		'
		'txtTotalPackageValue
		'
		Me.txtTotalPackageValue.AcceptsReturn = True
		Me.txtTotalPackageValue.BackColor = System.Drawing.SystemColors.Window
		Me.txtTotalPackageValue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTotalPackageValue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTotalPackageValue.Location = New System.Drawing.Point(6, 52)
		Me.txtTotalPackageValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtTotalPackageValue.MaxLength = 0
		Me.txtTotalPackageValue.Name = "txtTotalPackageValue"
		Me.txtTotalPackageValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTotalPackageValue.Size = New System.Drawing.Size(211, 23)
		Me.txtTotalPackageValue.TabIndex = 37
		'
		'cmbPFC
		'
		Me.cmbPFC.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPFC.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPFC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPFC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPFC.Location = New System.Drawing.Point(236, 139)
		Me.cmbPFC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbPFC.Name = "cmbPFC"
		Me.cmbPFC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPFC.Size = New System.Drawing.Size(211, 24)
		Me.cmbPFC.TabIndex = 41
		'
		'cmbPackageRestrictions
		'
		Me.cmbPackageRestrictions.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPackageRestrictions.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPackageRestrictions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPackageRestrictions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPackageRestrictions.Location = New System.Drawing.Point(6, 213)
		Me.cmbPackageRestrictions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbPackageRestrictions.Name = "cmbPackageRestrictions"
		Me.cmbPackageRestrictions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPackageRestrictions.Size = New System.Drawing.Size(187, 24)
		Me.cmbPackageRestrictions.TabIndex = 44
		'
		'cmbDescriptionOfPackage
		'
		Me.cmbDescriptionOfPackage.BackColor = System.Drawing.SystemColors.Window
		Me.cmbDescriptionOfPackage.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbDescriptionOfPackage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbDescriptionOfPackage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbDescriptionOfPackage.Location = New System.Drawing.Point(6, 139)
		Me.cmbDescriptionOfPackage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbDescriptionOfPackage.Name = "cmbDescriptionOfPackage"
		Me.cmbDescriptionOfPackage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbDescriptionOfPackage.Size = New System.Drawing.Size(211, 24)
		Me.cmbDescriptionOfPackage.TabIndex = 42
		'
		'chkDoCustoms
		'
		Me.chkDoCustoms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkDoCustoms.Checked = True
		Me.chkDoCustoms.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkDoCustoms.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDoCustoms.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDoCustoms.Location = New System.Drawing.Point(9, 15)
		Me.chkDoCustoms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkDoCustoms.Name = "chkDoCustoms"
		Me.chkDoCustoms.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDoCustoms.Size = New System.Drawing.Size(431, 21)
		Me.chkDoCustoms.TabIndex = 100
		Me.chkDoCustoms.Text = "Provide Customs Information"
		Me.chkDoCustoms.UseVisualStyleBackColor = False
		'
		'lblPackageValue
		'
		Me.lblPackageValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblPackageValue.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPackageValue.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPackageValue.Location = New System.Drawing.Point(6, 32)
		Me.lblPackageValue.Name = "lblPackageValue"
		Me.lblPackageValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPackageValue.Size = New System.Drawing.Size(178, 21)
		Me.lblPackageValue.TabIndex = 81
		Me.lblPackageValue.Text = "Total Package Value"
		'
		'lblDescriptionOfPackage
		'
		Me.lblDescriptionOfPackage.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblDescriptionOfPackage.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDescriptionOfPackage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDescriptionOfPackage.Location = New System.Drawing.Point(6, 119)
		Me.lblDescriptionOfPackage.Name = "lblDescriptionOfPackage"
		Me.lblDescriptionOfPackage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDescriptionOfPackage.Size = New System.Drawing.Size(211, 21)
		Me.lblDescriptionOfPackage.TabIndex = 82
		Me.lblDescriptionOfPackage.Text = "Description of Package"
		'
		'txtCustomsReferenceNumber
		'
		Me.txtCustomsReferenceNumber.AcceptsReturn = True
		Me.txtCustomsReferenceNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtCustomsReferenceNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCustomsReferenceNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCustomsReferenceNumber.Location = New System.Drawing.Point(6, 95)
		Me.txtCustomsReferenceNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCustomsReferenceNumber.MaxLength = 14
		Me.txtCustomsReferenceNumber.Name = "txtCustomsReferenceNumber"
		Me.txtCustomsReferenceNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCustomsReferenceNumber.Size = New System.Drawing.Size(211, 23)
		Me.txtCustomsReferenceNumber.TabIndex = 38
		'
		'lblPackageRestrictions
		'
		Me.lblPackageRestrictions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblPackageRestrictions.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPackageRestrictions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPackageRestrictions.Location = New System.Drawing.Point(6, 193)
		Me.lblPackageRestrictions.Name = "lblPackageRestrictions"
		Me.lblPackageRestrictions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPackageRestrictions.Size = New System.Drawing.Size(178, 21)
		Me.lblPackageRestrictions.TabIndex = 83
		Me.lblPackageRestrictions.Text = "Package Restrictions"
		'
		'txtInvoiceNumber
		'
		Me.txtInvoiceNumber.AcceptsReturn = True
		Me.txtInvoiceNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtInvoiceNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtInvoiceNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtInvoiceNumber.Location = New System.Drawing.Point(236, 95)
		Me.txtInvoiceNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtInvoiceNumber.MaxLength = 15
		Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
		Me.txtInvoiceNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtInvoiceNumber.Size = New System.Drawing.Size(211, 23)
		Me.txtInvoiceNumber.TabIndex = 40
		'
		'lblCertificateNumber
		'
		Me.lblCertificateNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblCertificateNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCertificateNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCertificateNumber.Location = New System.Drawing.Point(236, 32)
		Me.lblCertificateNumber.Name = "lblCertificateNumber"
		Me.lblCertificateNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCertificateNumber.Size = New System.Drawing.Size(211, 21)
		Me.lblCertificateNumber.TabIndex = 84
		Me.lblCertificateNumber.Text = "Certificate Number (Optional)"
		'
		'lblInvoiceNumber
		'
		Me.lblInvoiceNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblInvoiceNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInvoiceNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInvoiceNumber.Location = New System.Drawing.Point(236, 75)
		Me.lblInvoiceNumber.Name = "lblInvoiceNumber"
		Me.lblInvoiceNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInvoiceNumber.Size = New System.Drawing.Size(178, 21)
		Me.lblInvoiceNumber.TabIndex = 85
		Me.lblInvoiceNumber.Text = "Invoice Number (Optional)"
		'
		'lblPFC
		'
		Me.lblPFC.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblPFC.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPFC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPFC.Location = New System.Drawing.Point(236, 119)
		Me.lblPFC.Name = "lblPFC"
		Me.lblPFC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPFC.Size = New System.Drawing.Size(178, 21)
		Me.lblPFC.TabIndex = 86
		Me.lblPFC.Text = "Proof of Filing Citation"
		Me.lblPFC.Visible = False
		'
		'lblCustomsReferenceNumber
		'
		Me.lblCustomsReferenceNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblCustomsReferenceNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCustomsReferenceNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCustomsReferenceNumber.Location = New System.Drawing.Point(6, 75)
		Me.lblCustomsReferenceNumber.Name = "lblCustomsReferenceNumber"
		Me.lblCustomsReferenceNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCustomsReferenceNumber.Size = New System.Drawing.Size(211, 21)
		Me.lblCustomsReferenceNumber.TabIndex = 87
		Me.lblCustomsReferenceNumber.Text = "Customs Reference Number"
		'
		'txtContentComments
		'
		Me.txtContentComments.AcceptsReturn = True
		Me.txtContentComments.BackColor = System.Drawing.SystemColors.Window
		Me.txtContentComments.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtContentComments.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtContentComments.Location = New System.Drawing.Point(6, 167)
		Me.txtContentComments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtContentComments.MaxLength = 25
		Me.txtContentComments.Name = "txtContentComments"
		Me.txtContentComments.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtContentComments.Size = New System.Drawing.Size(441, 23)
		Me.txtContentComments.TabIndex = 43
		Me.txtContentComments.Text = "Comments"
		'
		'frmShippingServices
		'
		Me.frmShippingServices.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmShippingServices.Controls.Add(Me.GroupBox1)
		Me.frmShippingServices.Controls.Add(Me.Frame3)
		Me.frmShippingServices.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmShippingServices.Location = New System.Drawing.Point(958, 13)
		Me.frmShippingServices.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmShippingServices.Name = "frmShippingServices"
		Me.frmShippingServices.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmShippingServices.Size = New System.Drawing.Size(469, 280)
		Me.frmShippingServices.TabIndex = 73
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.lblSSFInfo)
		Me.GroupBox1.Controls.Add(Me.txtBrowseSSF)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.cmdSSFBrowse)
		Me.GroupBox1.Location = New System.Drawing.Point(9, 9)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(453, 140)
		Me.GroupBox1.TabIndex = 103
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Shipping Services File"
		'
		'lblSSFInfo
		'
		Me.lblSSFInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblSSFInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSSFInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lblSSFInfo.Location = New System.Drawing.Point(9, 20)
		Me.lblSSFInfo.Name = "lblSSFInfo"
		Me.lblSSFInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSSFInfo.Size = New System.Drawing.Size(365, 70)
		Me.lblSSFInfo.TabIndex = 101
		Me.lblSSFInfo.Text = "The shipping services file must be submitted to eVS via the parcel data exchange " & _
			"available through the business customer gateway or through the iAddress ""Presort" & _
			""" menu for ""Electronic Files"""
		'
		'txtBrowseSSF
		'
		Me.txtBrowseSSF.AcceptsReturn = True
		Me.txtBrowseSSF.BackColor = System.Drawing.SystemColors.Window
		Me.txtBrowseSSF.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBrowseSSF.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBrowseSSF.Location = New System.Drawing.Point(19, 108)
		Me.txtBrowseSSF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtBrowseSSF.MaxLength = 0
		Me.txtBrowseSSF.Name = "txtBrowseSSF"
		Me.txtBrowseSSF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBrowseSSF.Size = New System.Drawing.Size(313, 23)
		Me.txtBrowseSSF.TabIndex = 32
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(19, 89)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(104, 21)
		Me.Label2.TabIndex = 78
		Me.Label2.Text = "Save Path"
		'
		'cmdSSFBrowse
		'
		Me.cmdSSFBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSSFBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSSFBrowse.ForeColor = System.Drawing.Color.White
		Me.cmdSSFBrowse.Location = New System.Drawing.Point(338, 107)
		Me.cmdSSFBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSSFBrowse.Name = "cmdSSFBrowse"
		Me.cmdSSFBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSSFBrowse.Size = New System.Drawing.Size(61, 25)
		Me.cmdSSFBrowse.TabIndex = 33
		Me.cmdSSFBrowse.Text = "Browse"
		Me.cmdSSFBrowse.UseVisualStyleBackColor = False
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Frame3.Controls.Add(Me.cmbFourthPartyCustomer)
		Me.Frame3.Controls.Add(Me.cmbFourthPartyMailerID)
		Me.Frame3.Controls.Add(Me.chkSendToPreparedFor)
		Me.Frame3.Controls.Add(Me.Label19)
		Me.Frame3.Controls.Add(Me.Label21)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(9, 153)
		Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(453, 121)
		Me.Frame3.TabIndex = 74
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Additional Notifications"
		'
		'cmbFourthPartyCustomer
		'
		Me.cmbFourthPartyCustomer.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFourthPartyCustomer.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFourthPartyCustomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFourthPartyCustomer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFourthPartyCustomer.Location = New System.Drawing.Point(9, 37)
		Me.cmbFourthPartyCustomer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbFourthPartyCustomer.Name = "cmbFourthPartyCustomer"
		Me.cmbFourthPartyCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFourthPartyCustomer.Size = New System.Drawing.Size(380, 24)
		Me.cmbFourthPartyCustomer.TabIndex = 34
		'
		'cmbFourthPartyMailerID
		'
		Me.cmbFourthPartyMailerID.BackColor = System.Drawing.SystemColors.Window
		Me.cmbFourthPartyMailerID.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbFourthPartyMailerID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFourthPartyMailerID.Enabled = False
		Me.cmbFourthPartyMailerID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbFourthPartyMailerID.Location = New System.Drawing.Point(121, 65)
		Me.cmbFourthPartyMailerID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbFourthPartyMailerID.Name = "cmbFourthPartyMailerID"
		Me.cmbFourthPartyMailerID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbFourthPartyMailerID.Size = New System.Drawing.Size(268, 24)
		Me.cmbFourthPartyMailerID.TabIndex = 35
		'
		'chkSendToPreparedFor
		'
		Me.chkSendToPreparedFor.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.chkSendToPreparedFor.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSendToPreparedFor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSendToPreparedFor.Location = New System.Drawing.Point(9, 91)
		Me.chkSendToPreparedFor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkSendToPreparedFor.Name = "chkSendToPreparedFor"
		Me.chkSendToPreparedFor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSendToPreparedFor.Size = New System.Drawing.Size(337, 21)
		Me.chkSendToPreparedFor.TabIndex = 36
		Me.chkSendToPreparedFor.Text = "Send Notifications to ""Prepared For"" Customer"
		Me.chkSendToPreparedFor.UseVisualStyleBackColor = False
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(9, 20)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(197, 21)
		Me.Label19.TabIndex = 76
		Me.Label19.Text = "Fourth Party Notification"
		'
		'Label21
		'
		Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label21.Location = New System.Drawing.Point(47, 65)
		Me.Label21.Name = "Label21"
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(66, 21)
		Me.Label21.TabIndex = 75
		Me.Label21.Text = "Mailer ID: "
		'
		'frmCustomImporters
		'
		Me.frmCustomImporters.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmCustomImporters.Controls.Add(Me.grpCustomsImporter)
		Me.frmCustomImporters.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmCustomImporters.Location = New System.Drawing.Point(958, 401)
		Me.frmCustomImporters.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmCustomImporters.Name = "frmCustomImporters"
		Me.frmCustomImporters.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmCustomImporters.Size = New System.Drawing.Size(469, 280)
		Me.frmCustomImporters.TabIndex = 79
		'
		'grpCustomsImporter
		'
		Me.grpCustomsImporter.Controls.Add(Me.txtExportLicense)
		Me.grpCustomsImporter.Controls.Add(Me.Label3)
		Me.grpCustomsImporter.Controls.Add(Me.txtImportersEmailAddress)
		Me.grpCustomsImporter.Controls.Add(Me.txtImportersFaxNumber)
		Me.grpCustomsImporter.Controls.Add(Me.txtImportersTelephoneNumber)
		Me.grpCustomsImporter.Controls.Add(Me.txtImportersReference)
		Me.grpCustomsImporter.Controls.Add(Me.cmbImportersReferenceType)
		Me.grpCustomsImporter.Controls.Add(Me.lblImportersReferenceType)
		Me.grpCustomsImporter.Controls.Add(Me.lblImportersReference)
		Me.grpCustomsImporter.Controls.Add(Me.lblImportersTelephoneNumber)
		Me.grpCustomsImporter.Controls.Add(Me.lblImportersFaxNumber)
		Me.grpCustomsImporter.Controls.Add(Me.lblImportersEmailAddress)
		Me.grpCustomsImporter.Location = New System.Drawing.Point(9, 5)
		Me.grpCustomsImporter.Name = "grpCustomsImporter"
		Me.grpCustomsImporter.Size = New System.Drawing.Size(453, 268)
		Me.grpCustomsImporter.TabIndex = 93
		Me.grpCustomsImporter.TabStop = False
		Me.grpCustomsImporter.Text = "Customs Form, Import/Export Options"
		'
		'txtExportLicense
		'
		Me.txtExportLicense.Location = New System.Drawing.Point(6, 40)
		Me.txtExportLicense.MaxLength = 16
		Me.txtExportLicense.Name = "txtExportLicense"
		Me.txtExportLicense.Size = New System.Drawing.Size(441, 23)
		Me.txtExportLicense.TabIndex = 94
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(6, 18)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(245, 16)
		Me.Label3.TabIndex = 93
		Me.Label3.Text = "General Export License Number (optional)"
		'
		'txtImportersEmailAddress
		'
		Me.txtImportersEmailAddress.AcceptsReturn = True
		Me.txtImportersEmailAddress.BackColor = System.Drawing.SystemColors.Window
		Me.txtImportersEmailAddress.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtImportersEmailAddress.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtImportersEmailAddress.Location = New System.Drawing.Point(6, 237)
		Me.txtImportersEmailAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtImportersEmailAddress.MaxLength = 40
		Me.txtImportersEmailAddress.Name = "txtImportersEmailAddress"
		Me.txtImportersEmailAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtImportersEmailAddress.Size = New System.Drawing.Size(441, 23)
		Me.txtImportersEmailAddress.TabIndex = 50
		'
		'txtImportersFaxNumber
		'
		Me.txtImportersFaxNumber.AcceptsReturn = True
		Me.txtImportersFaxNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtImportersFaxNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtImportersFaxNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtImportersFaxNumber.Location = New System.Drawing.Point(234, 188)
		Me.txtImportersFaxNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtImportersFaxNumber.MaxLength = 30
		Me.txtImportersFaxNumber.Name = "txtImportersFaxNumber"
		Me.txtImportersFaxNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtImportersFaxNumber.Size = New System.Drawing.Size(209, 23)
		Me.txtImportersFaxNumber.TabIndex = 49
		'
		'txtImportersTelephoneNumber
		'
		Me.txtImportersTelephoneNumber.AcceptsReturn = True
		Me.txtImportersTelephoneNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtImportersTelephoneNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtImportersTelephoneNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtImportersTelephoneNumber.Location = New System.Drawing.Point(6, 188)
		Me.txtImportersTelephoneNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtImportersTelephoneNumber.MaxLength = 30
		Me.txtImportersTelephoneNumber.Name = "txtImportersTelephoneNumber"
		Me.txtImportersTelephoneNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtImportersTelephoneNumber.Size = New System.Drawing.Size(209, 23)
		Me.txtImportersTelephoneNumber.TabIndex = 48
		'
		'txtImportersReference
		'
		Me.txtImportersReference.AcceptsReturn = True
		Me.txtImportersReference.BackColor = System.Drawing.SystemColors.Window
		Me.txtImportersReference.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtImportersReference.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtImportersReference.Location = New System.Drawing.Point(6, 138)
		Me.txtImportersReference.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtImportersReference.MaxLength = 40
		Me.txtImportersReference.Name = "txtImportersReference"
		Me.txtImportersReference.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtImportersReference.Size = New System.Drawing.Size(441, 23)
		Me.txtImportersReference.TabIndex = 47
		'
		'cmbImportersReferenceType
		'
		Me.cmbImportersReferenceType.BackColor = System.Drawing.SystemColors.Window
		Me.cmbImportersReferenceType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbImportersReferenceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbImportersReferenceType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbImportersReferenceType.Location = New System.Drawing.Point(6, 88)
		Me.cmbImportersReferenceType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbImportersReferenceType.Name = "cmbImportersReferenceType"
		Me.cmbImportersReferenceType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbImportersReferenceType.Size = New System.Drawing.Size(206, 24)
		Me.cmbImportersReferenceType.TabIndex = 46
		'
		'lblImportersReferenceType
		'
		Me.lblImportersReferenceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblImportersReferenceType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblImportersReferenceType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblImportersReferenceType.Location = New System.Drawing.Point(6, 69)
		Me.lblImportersReferenceType.Name = "lblImportersReferenceType"
		Me.lblImportersReferenceType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblImportersReferenceType.Size = New System.Drawing.Size(188, 21)
		Me.lblImportersReferenceType.TabIndex = 88
		Me.lblImportersReferenceType.Text = "Importers Reference Type"
		'
		'lblImportersReference
		'
		Me.lblImportersReference.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblImportersReference.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblImportersReference.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblImportersReference.Location = New System.Drawing.Point(6, 119)
		Me.lblImportersReference.Name = "lblImportersReference"
		Me.lblImportersReference.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblImportersReference.Size = New System.Drawing.Size(281, 21)
		Me.lblImportersReference.TabIndex = 89
		Me.lblImportersReference.Text = "Importer (Tax code / VAT no. / Importer Code)"
		'
		'lblImportersTelephoneNumber
		'
		Me.lblImportersTelephoneNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblImportersTelephoneNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblImportersTelephoneNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblImportersTelephoneNumber.Location = New System.Drawing.Point(6, 168)
		Me.lblImportersTelephoneNumber.Name = "lblImportersTelephoneNumber"
		Me.lblImportersTelephoneNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblImportersTelephoneNumber.Size = New System.Drawing.Size(209, 21)
		Me.lblImportersTelephoneNumber.TabIndex = 90
		Me.lblImportersTelephoneNumber.Text = "Importers Telephone Number"
		'
		'lblImportersFaxNumber
		'
		Me.lblImportersFaxNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblImportersFaxNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblImportersFaxNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblImportersFaxNumber.Location = New System.Drawing.Point(234, 168)
		Me.lblImportersFaxNumber.Name = "lblImportersFaxNumber"
		Me.lblImportersFaxNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblImportersFaxNumber.Size = New System.Drawing.Size(194, 21)
		Me.lblImportersFaxNumber.TabIndex = 91
		Me.lblImportersFaxNumber.Text = "Importers Fax Number"
		'
		'lblImportersEmailAddress
		'
		Me.lblImportersEmailAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblImportersEmailAddress.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblImportersEmailAddress.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblImportersEmailAddress.Location = New System.Drawing.Point(6, 217)
		Me.lblImportersEmailAddress.Name = "lblImportersEmailAddress"
		Me.lblImportersEmailAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblImportersEmailAddress.Size = New System.Drawing.Size(309, 21)
		Me.lblImportersEmailAddress.TabIndex = 92
		Me.lblImportersEmailAddress.Text = "Importers E-mail Address"
		'
		'frmCustomArticles
		'
		Me.frmCustomArticles.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.frmCustomArticles.Controls.Add(Me.grpCustomsFormArticles)
		Me.frmCustomArticles.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmCustomArticles.Location = New System.Drawing.Point(1427, 401)
		Me.frmCustomArticles.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.frmCustomArticles.Name = "frmCustomArticles"
		Me.frmCustomArticles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmCustomArticles.Size = New System.Drawing.Size(469, 280)
		Me.frmCustomArticles.TabIndex = 93
		'
		'grpCustomsFormArticles
		'
		Me.grpCustomsFormArticles.Controls.Add(Me.txtArticleWeight)
		Me.grpCustomsFormArticles.Controls.Add(Me.txtArticleValue)
		Me.grpCustomsFormArticles.Controls.Add(Me.lstItems)
		Me.grpCustomsFormArticles.Controls.Add(Me.txtCustomsDescription)
		Me.grpCustomsFormArticles.Controls.Add(Me.txtCustomsCategoryArticle)
		Me.grpCustomsFormArticles.Controls.Add(Me.lblCustomsCategoryArticle)
		Me.grpCustomsFormArticles.Controls.Add(Me.cmdRemoveItem)
		Me.grpCustomsFormArticles.Controls.Add(Me.lblCustomsDescription)
		Me.grpCustomsFormArticles.Controls.Add(Me.cmdAddItem)
		Me.grpCustomsFormArticles.Controls.Add(Me.lblArticleValue)
		Me.grpCustomsFormArticles.Controls.Add(Me.lblArticleWeight)
		Me.grpCustomsFormArticles.Location = New System.Drawing.Point(9, 5)
		Me.grpCustomsFormArticles.Name = "grpCustomsFormArticles"
		Me.grpCustomsFormArticles.Size = New System.Drawing.Size(453, 268)
		Me.grpCustomsFormArticles.TabIndex = 99
		Me.grpCustomsFormArticles.TabStop = False
		Me.grpCustomsFormArticles.Text = "Customs Form, Article Information"
		'
		'txtArticleWeight
		'
		Me.txtArticleWeight.AcceptsReturn = True
		Me.txtArticleWeight.BackColor = System.Drawing.SystemColors.Window
		Me.txtArticleWeight.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtArticleWeight.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtArticleWeight.Location = New System.Drawing.Point(241, 81)
		Me.txtArticleWeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtArticleWeight.MaxLength = 0
		Me.txtArticleWeight.Name = "txtArticleWeight"
		Me.txtArticleWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtArticleWeight.Size = New System.Drawing.Size(206, 23)
		Me.txtArticleWeight.TabIndex = 54
		'
		'txtArticleValue
		'
		Me.txtArticleValue.AcceptsReturn = True
		Me.txtArticleValue.BackColor = System.Drawing.SystemColors.Window
		Me.txtArticleValue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtArticleValue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtArticleValue.Location = New System.Drawing.Point(241, 37)
		Me.txtArticleValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtArticleValue.MaxLength = 0
		Me.txtArticleValue.Name = "txtArticleValue"
		Me.txtArticleValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtArticleValue.Size = New System.Drawing.Size(206, 23)
		Me.txtArticleValue.TabIndex = 53
		'
		'lstItems
		'
		Me.lstItems.BackColor = System.Drawing.SystemColors.Window
		Me.lstItems.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstItems.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstItems.ItemHeight = 16
		Me.lstItems.Location = New System.Drawing.Point(6, 112)
		Me.lstItems.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.lstItems.Name = "lstItems"
		Me.lstItems.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lstItems.Size = New System.Drawing.Size(293, 148)
		Me.lstItems.TabIndex = 57
		'
		'txtCustomsDescription
		'
		Me.txtCustomsDescription.AcceptsReturn = True
		Me.txtCustomsDescription.BackColor = System.Drawing.SystemColors.Window
		Me.txtCustomsDescription.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCustomsDescription.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCustomsDescription.Location = New System.Drawing.Point(6, 81)
		Me.txtCustomsDescription.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCustomsDescription.MaxLength = 30
		Me.txtCustomsDescription.Name = "txtCustomsDescription"
		Me.txtCustomsDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCustomsDescription.Size = New System.Drawing.Size(206, 23)
		Me.txtCustomsDescription.TabIndex = 52
		'
		'txtCustomsCategoryArticle
		'
		Me.txtCustomsCategoryArticle.AcceptsReturn = True
		Me.txtCustomsCategoryArticle.BackColor = System.Drawing.SystemColors.Window
		Me.txtCustomsCategoryArticle.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCustomsCategoryArticle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCustomsCategoryArticle.Location = New System.Drawing.Point(6, 37)
		Me.txtCustomsCategoryArticle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtCustomsCategoryArticle.MaxLength = 12
		Me.txtCustomsCategoryArticle.Name = "txtCustomsCategoryArticle"
		Me.txtCustomsCategoryArticle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCustomsCategoryArticle.Size = New System.Drawing.Size(206, 23)
		Me.txtCustomsCategoryArticle.TabIndex = 51
		'
		'lblCustomsCategoryArticle
		'
		Me.lblCustomsCategoryArticle.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblCustomsCategoryArticle.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCustomsCategoryArticle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCustomsCategoryArticle.Location = New System.Drawing.Point(6, 17)
		Me.lblCustomsCategoryArticle.Name = "lblCustomsCategoryArticle"
		Me.lblCustomsCategoryArticle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCustomsCategoryArticle.Size = New System.Drawing.Size(206, 21)
		Me.lblCustomsCategoryArticle.TabIndex = 94
		Me.lblCustomsCategoryArticle.Text = "H.S. Tarriff Number"
		'
		'cmdRemoveItem
		'
		Me.cmdRemoveItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdRemoveItem.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRemoveItem.ForeColor = System.Drawing.Color.White
		Me.cmdRemoveItem.Location = New System.Drawing.Point(305, 141)
		Me.cmdRemoveItem.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdRemoveItem.Name = "cmdRemoveItem"
		Me.cmdRemoveItem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRemoveItem.Size = New System.Drawing.Size(94, 26)
		Me.cmdRemoveItem.TabIndex = 56
		Me.cmdRemoveItem.Text = "Remove Item"
		Me.cmdRemoveItem.UseVisualStyleBackColor = False
		'
		'lblCustomsDescription
		'
		Me.lblCustomsDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblCustomsDescription.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCustomsDescription.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCustomsDescription.Location = New System.Drawing.Point(6, 62)
		Me.lblCustomsDescription.Name = "lblCustomsDescription"
		Me.lblCustomsDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCustomsDescription.Size = New System.Drawing.Size(216, 21)
		Me.lblCustomsDescription.TabIndex = 95
		Me.lblCustomsDescription.Text = "Customs Description"
		'
		'cmdAddItem
		'
		Me.cmdAddItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdAddItem.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAddItem.ForeColor = System.Drawing.Color.White
		Me.cmdAddItem.Location = New System.Drawing.Point(305, 112)
		Me.cmdAddItem.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdAddItem.Name = "cmdAddItem"
		Me.cmdAddItem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAddItem.Size = New System.Drawing.Size(94, 26)
		Me.cmdAddItem.TabIndex = 55
		Me.cmdAddItem.Text = "Add Item"
		Me.cmdAddItem.UseVisualStyleBackColor = False
		'
		'lblArticleValue
		'
		Me.lblArticleValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblArticleValue.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblArticleValue.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblArticleValue.Location = New System.Drawing.Point(243, 17)
		Me.lblArticleValue.Name = "lblArticleValue"
		Me.lblArticleValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblArticleValue.Size = New System.Drawing.Size(122, 21)
		Me.lblArticleValue.TabIndex = 96
		Me.lblArticleValue.Text = "Article Value ($)"
		'
		'lblArticleWeight
		'
		Me.lblArticleWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.lblArticleWeight.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblArticleWeight.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblArticleWeight.Location = New System.Drawing.Point(243, 62)
		Me.lblArticleWeight.Name = "lblArticleWeight"
		Me.lblArticleWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblArticleWeight.Size = New System.Drawing.Size(122, 21)
		Me.lblArticleWeight.TabIndex = 97
		Me.lblArticleWeight.Text = "Article Weight (oz)"
		'
		'picBack
		'
		Me.picBack.BackColor = System.Drawing.SystemColors.Window
		Me.picBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.picBack.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picBack.Image = CType(resources.GetObject("picBack.Image"), System.Drawing.Image)
		Me.picBack.Location = New System.Drawing.Point(10, 11)
		Me.picBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.picBack.Name = "picBack"
		Me.picBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picBack.Size = New System.Drawing.Size(19, 21)
		Me.picBack.TabIndex = 21
		Me.picBack.TabStop = False
		'
		'cmdBack
		'
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(208, 375)
		Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 61
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(299, 375)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 59
		Me.cmdNext.Text = "&Next  >"
		Me.cmdNext.UseVisualStyleBackColor = False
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
		Me.cmdCancel.TabIndex = 63
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Window
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture1.Controls.Add(Me.lblInstructions)
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture1.Location = New System.Drawing.Point(9, 6)
		Me.Picture1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(469, 73)
		Me.Picture1.TabIndex = 98
		Me.Picture1.TabStop = True
		'
		'lblInstructions
		'
		Me.lblInstructions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
		Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblInstructions.Location = New System.Drawing.Point(19, 0)
		Me.lblInstructions.Name = "lblInstructions"
		Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInstructions.Size = New System.Drawing.Size(442, 71)
		Me.lblInstructions.TabIndex = 99
		Me.lblInstructions.Text = "Select the type of sortation for this job"
		Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'FormSortElectronicFiles
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(484, 412)
		Me.ControlBox = False
		Me.Controls.Add(Me.frmCustomArticles)
		Me.Controls.Add(Me.frmCustomOptions)
		Me.Controls.Add(Me.frmCustomImporters)
		Me.Controls.Add(Me.frmShippingServices)
		Me.Controls.Add(Me.frmMailDatID)
		Me.Controls.Add(Me.picBack)
		Me.Controls.Add(Me.frmElectronicOptions)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.Picture1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 25)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormSortElectronicFiles"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Job Wizard"
		Me.frmElectronicOptions.ResumeLayout(False)
		Me.frmMoveUpdate.ResumeLayout(False)
		Me.frmFullService.ResumeLayout(False)
		Me.frmSTC.ResumeLayout(False)
		Me.frmSTC.PerformLayout()
		Me.frmMailDatID.ResumeLayout(False)
		Me.frmMDRequired.ResumeLayout(False)
		Me.frmMDRequired.PerformLayout()
		Me.frmMDOptional.ResumeLayout(False)
		Me.frmMDOptional.PerformLayout()
		Me.frmCustomOptions.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.frmShippingServices.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.frmCustomImporters.ResumeLayout(False)
		Me.grpCustomsImporter.ResumeLayout(False)
		Me.grpCustomsImporter.PerformLayout()
		Me.frmCustomArticles.ResumeLayout(False)
		Me.grpCustomsFormArticles.ResumeLayout(False)
		Me.grpCustomsFormArticles.PerformLayout()
		CType(Me.picBack, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Picture1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
