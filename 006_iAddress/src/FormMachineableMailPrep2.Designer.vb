<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMachineableMailPrep2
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
	Public WithEvents cmdCustomerName As System.Windows.Forms.ComboBox
	Public WithEvents frameCustomer As System.Windows.Forms.GroupBox
	Public WithEvents cmdProcess As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents txtNumberOfContainerLables As System.Windows.Forms.TextBox
	Public WithEvents ChkFillLabelPage As System.Windows.Forms.CheckBox
	Public WithEvents txtNumberOfPalletLables As System.Windows.Forms.TextBox
	Public WithEvents lblNumberOfLabels As System.Windows.Forms.Label
	Public WithEvents lblNumberOfPallets As System.Windows.Forms.Label
	Public WithEvents frmLabelCounts As System.Windows.Forms.GroupBox
	Public WithEvents cmbOrderLabels As System.Windows.Forms.Button
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents frmOrderLabels As System.Windows.Forms.GroupBox
	Public WithEvents cmdListOfficeOfDeposit As System.Windows.Forms.Button
	Public WithEvents txtOfficeOfDeposit As System.Windows.Forms.TextBox
	Public WithEvents frameOfficeOfDeposit As System.Windows.Forms.GroupBox
	Public WithEvents optMonotainer As System.Windows.Forms.RadioButton
	Public WithEvents optPallet As System.Windows.Forms.RadioButton
	Public WithEvents optNone As System.Windows.Forms.RadioButton
	Public WithEvents frmPallets As System.Windows.Forms.GroupBox
	Public WithEvents optOversize As System.Windows.Forms.RadioButton
	Public WithEvents optStandard As System.Windows.Forms.RadioButton
	Public WithEvents frmMailSize As System.Windows.Forms.GroupBox
	Public WithEvents optPublicationMailMachineable As System.Windows.Forms.RadioButton
	Public WithEvents optIncentiveLettermailMachineable As System.Windows.Forms.RadioButton
	Public WithEvents optAddressedAdmailMachineable As System.Windows.Forms.RadioButton
	Public WithEvents frmMailType As System.Windows.Forms.GroupBox
	Public WithEvents lblWarning As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMachineableMailPrep2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frameCustomer = New System.Windows.Forms.GroupBox()
        Me.cmdCustomerName = New System.Windows.Forms.ComboBox()
        Me.cmdProcess = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.frmLabelCounts = New System.Windows.Forms.GroupBox()
        Me.txtNumberOfContainerLables = New System.Windows.Forms.TextBox()
        Me.ChkFillLabelPage = New System.Windows.Forms.CheckBox()
        Me.txtNumberOfPalletLables = New System.Windows.Forms.TextBox()
        Me.lblNumberOfLabels = New System.Windows.Forms.Label()
        Me.lblNumberOfPallets = New System.Windows.Forms.Label()
        Me.frmOrderLabels = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbOrderLabels = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.frameOfficeOfDeposit = New System.Windows.Forms.GroupBox()
        Me.cmdListOfficeOfDeposit = New System.Windows.Forms.Button()
        Me.txtOfficeOfDeposit = New System.Windows.Forms.TextBox()
        Me.frmPallets = New System.Windows.Forms.GroupBox()
        Me.optMonotainer = New System.Windows.Forms.RadioButton()
        Me.optPallet = New System.Windows.Forms.RadioButton()
        Me.optNone = New System.Windows.Forms.RadioButton()
        Me.frmMailSize = New System.Windows.Forms.GroupBox()
        Me.optOversize = New System.Windows.Forms.RadioButton()
        Me.optStandard = New System.Windows.Forms.RadioButton()
        Me.frmMailType = New System.Windows.Forms.GroupBox()
        Me.optPublicationMailMachineable = New System.Windows.Forms.RadioButton()
        Me.optIncentiveLettermailMachineable = New System.Windows.Forms.RadioButton()
        Me.optAddressedAdmailMachineable = New System.Windows.Forms.RadioButton()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.frameCustomer.SuspendLayout()
        Me.frmLabelCounts.SuspendLayout()
        Me.frmOrderLabels.SuspendLayout()
        Me.frameOfficeOfDeposit.SuspendLayout()
        Me.frmPallets.SuspendLayout()
        Me.frmMailSize.SuspendLayout()
        Me.frmMailType.SuspendLayout()
        Me.SuspendLayout()
        '
        'frameCustomer
        '
        Me.frameCustomer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameCustomer.BackColor = System.Drawing.Color.White
        Me.frameCustomer.Controls.Add(Me.cmdCustomerName)
        Me.frameCustomer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameCustomer.Location = New System.Drawing.Point(333, 0)
        Me.frameCustomer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameCustomer.Name = "frameCustomer"
        Me.frameCustomer.Padding = New System.Windows.Forms.Padding(0)
        Me.frameCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameCustomer.Size = New System.Drawing.Size(281, 50)
        Me.frameCustomer.TabIndex = 32
        Me.frameCustomer.TabStop = False
        Me.frameCustomer.Text = "Customer"
        '
        'cmdCustomerName
        '
        Me.cmdCustomerName.BackColor = System.Drawing.SystemColors.Window
        Me.cmdCustomerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCustomerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdCustomerName.Location = New System.Drawing.Point(9, 20)
        Me.cmdCustomerName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCustomerName.Name = "cmdCustomerName"
        Me.cmdCustomerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCustomerName.Size = New System.Drawing.Size(262, 24)
        Me.cmdCustomerName.TabIndex = 33
        '
        'cmdProcess
        '
        Me.cmdProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdProcess.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdProcess.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdProcess.ForeColor = System.Drawing.Color.White
        Me.cmdProcess.Location = New System.Drawing.Point(417, 265)
        Me.cmdProcess.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdProcess.Size = New System.Drawing.Size(85, 31)
        Me.cmdProcess.TabIndex = 14
        Me.cmdProcess.Text = "Process"
        Me.cmdProcess.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(520, 265)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'frmLabelCounts
        '
        Me.frmLabelCounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frmLabelCounts.BackColor = System.Drawing.Color.White
        Me.frmLabelCounts.Controls.Add(Me.txtNumberOfContainerLables)
        Me.frmLabelCounts.Controls.Add(Me.ChkFillLabelPage)
        Me.frmLabelCounts.Controls.Add(Me.txtNumberOfPalletLables)
        Me.frmLabelCounts.Controls.Add(Me.lblNumberOfLabels)
        Me.frmLabelCounts.Controls.Add(Me.lblNumberOfPallets)
        Me.frmLabelCounts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmLabelCounts.Location = New System.Drawing.Point(333, 138)
        Me.frmLabelCounts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmLabelCounts.Name = "frmLabelCounts"
        Me.frmLabelCounts.Padding = New System.Windows.Forms.Padding(0)
        Me.frmLabelCounts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmLabelCounts.Size = New System.Drawing.Size(281, 119)
        Me.frmLabelCounts.TabIndex = 28
        Me.frmLabelCounts.TabStop = False
        Me.frmLabelCounts.Text = "Label Counts"
        '
        'txtNumberOfContainerLables
        '
        Me.txtNumberOfContainerLables.AcceptsReturn = True
        Me.txtNumberOfContainerLables.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumberOfContainerLables.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumberOfContainerLables.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNumberOfContainerLables.Location = New System.Drawing.Point(215, 20)
        Me.txtNumberOfContainerLables.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNumberOfContainerLables.MaxLength = 0
        Me.txtNumberOfContainerLables.Name = "txtNumberOfContainerLables"
        Me.txtNumberOfContainerLables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNumberOfContainerLables.Size = New System.Drawing.Size(38, 23)
        Me.txtNumberOfContainerLables.TabIndex = 11
        Me.txtNumberOfContainerLables.Text = "4"
        '
        'ChkFillLabelPage
        '
        Me.ChkFillLabelPage.BackColor = System.Drawing.Color.White
        Me.ChkFillLabelPage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkFillLabelPage.Checked = True
        Me.ChkFillLabelPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkFillLabelPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkFillLabelPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkFillLabelPage.Location = New System.Drawing.Point(117, 45)
        Me.ChkFillLabelPage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ChkFillLabelPage.Name = "ChkFillLabelPage"
        Me.ChkFillLabelPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkFillLabelPage.Size = New System.Drawing.Size(136, 26)
        Me.ChkFillLabelPage.TabIndex = 12
        Me.ChkFillLabelPage.Text = "Fill page"
        Me.ChkFillLabelPage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkFillLabelPage.UseVisualStyleBackColor = False
        '
        'txtNumberOfPalletLables
        '
        Me.txtNumberOfPalletLables.AcceptsReturn = True
        Me.txtNumberOfPalletLables.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumberOfPalletLables.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumberOfPalletLables.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNumberOfPalletLables.Location = New System.Drawing.Point(215, 80)
        Me.txtNumberOfPalletLables.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNumberOfPalletLables.MaxLength = 0
        Me.txtNumberOfPalletLables.Name = "txtNumberOfPalletLables"
        Me.txtNumberOfPalletLables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNumberOfPalletLables.Size = New System.Drawing.Size(38, 23)
        Me.txtNumberOfPalletLables.TabIndex = 13
        Me.txtNumberOfPalletLables.Text = "1"
        '
        'lblNumberOfLabels
        '
        Me.lblNumberOfLabels.BackColor = System.Drawing.Color.White
        Me.lblNumberOfLabels.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumberOfLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumberOfLabels.Location = New System.Drawing.Point(9, 20)
        Me.lblNumberOfLabels.Name = "lblNumberOfLabels"
        Me.lblNumberOfLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumberOfLabels.Size = New System.Drawing.Size(200, 21)
        Me.lblNumberOfLabels.TabIndex = 30
        Me.lblNumberOfLabels.Text = "Containers Labels required :"
        Me.lblNumberOfLabels.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNumberOfPallets
        '
        Me.lblNumberOfPallets.BackColor = System.Drawing.Color.White
        Me.lblNumberOfPallets.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumberOfPallets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumberOfPallets.Location = New System.Drawing.Point(9, 75)
        Me.lblNumberOfPallets.Name = "lblNumberOfPallets"
        Me.lblNumberOfPallets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumberOfPallets.Size = New System.Drawing.Size(200, 33)
        Me.lblNumberOfPallets.TabIndex = 29
        Me.lblNumberOfPallets.Text = "Pallet Labels required :"
        Me.lblNumberOfPallets.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmOrderLabels
        '
        Me.frmOrderLabels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frmOrderLabels.BackColor = System.Drawing.Color.White
        Me.frmOrderLabels.Controls.Add(Me.Label5)
        Me.frmOrderLabels.Controls.Add(Me.Label4)
        Me.frmOrderLabels.Controls.Add(Me.Label3)
        Me.frmOrderLabels.Controls.Add(Me.Label2)
        Me.frmOrderLabels.Controls.Add(Me.Label1)
        Me.frmOrderLabels.Controls.Add(Me.cmbOrderLabels)
        Me.frmOrderLabels.Controls.Add(Me.Label8)
        Me.frmOrderLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmOrderLabels.Location = New System.Drawing.Point(12, 254)
        Me.frmOrderLabels.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmOrderLabels.Name = "frmOrderLabels"
        Me.frmOrderLabels.Padding = New System.Windows.Forms.Padding(0)
        Me.frmOrderLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmOrderLabels.Size = New System.Drawing.Size(355, 188)
        Me.frmOrderLabels.TabIndex = 26
        Me.frmOrderLabels.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 16)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "250 Sheets $61"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "500 Sheets $115"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(175, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "750 Sheets $165"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(175, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "1500 Sheets $260"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 16)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "100 Sheets $32"
        '
        'cmbOrderLabels
        '
        Me.cmbOrderLabels.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmbOrderLabels.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbOrderLabels.ForeColor = System.Drawing.Color.White
        Me.cmbOrderLabels.Location = New System.Drawing.Point(81, 156)
        Me.cmbOrderLabels.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbOrderLabels.Name = "cmbOrderLabels"
        Me.cmbOrderLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbOrderLabels.Size = New System.Drawing.Size(169, 25)
        Me.cmbOrderLabels.TabIndex = 22
        Me.cmbOrderLabels.Text = "Order"
        Me.cmbOrderLabels.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(3, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(349, 65)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Shipping is $15 by FedEx Ground. For Express shipping or to use your own account," & _
            " please contact sales@mailprep.example."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'frameOfficeOfDeposit
        '
        Me.frameOfficeOfDeposit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameOfficeOfDeposit.BackColor = System.Drawing.Color.White
        Me.frameOfficeOfDeposit.Controls.Add(Me.cmdListOfficeOfDeposit)
        Me.frameOfficeOfDeposit.Controls.Add(Me.txtOfficeOfDeposit)
        Me.frameOfficeOfDeposit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameOfficeOfDeposit.Location = New System.Drawing.Point(333, 49)
        Me.frameOfficeOfDeposit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameOfficeOfDeposit.Name = "frameOfficeOfDeposit"
        Me.frameOfficeOfDeposit.Padding = New System.Windows.Forms.Padding(0)
        Me.frameOfficeOfDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameOfficeOfDeposit.Size = New System.Drawing.Size(281, 90)
        Me.frameOfficeOfDeposit.TabIndex = 25
        Me.frameOfficeOfDeposit.TabStop = False
        Me.frameOfficeOfDeposit.Text = "Office of Deposit"
        '
        'cmdListOfficeOfDeposit
        '
        Me.cmdListOfficeOfDeposit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdListOfficeOfDeposit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListOfficeOfDeposit.ForeColor = System.Drawing.Color.White
        Me.cmdListOfficeOfDeposit.Location = New System.Drawing.Point(47, 59)
        Me.cmdListOfficeOfDeposit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdListOfficeOfDeposit.Name = "cmdListOfficeOfDeposit"
        Me.cmdListOfficeOfDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListOfficeOfDeposit.Size = New System.Drawing.Size(188, 26)
        Me.cmdListOfficeOfDeposit.TabIndex = 10
        Me.cmdListOfficeOfDeposit.Text = "List"
        Me.cmdListOfficeOfDeposit.UseVisualStyleBackColor = False
        '
        'txtOfficeOfDeposit
        '
        Me.txtOfficeOfDeposit.AcceptsReturn = True
        Me.txtOfficeOfDeposit.BackColor = System.Drawing.SystemColors.Window
        Me.txtOfficeOfDeposit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOfficeOfDeposit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOfficeOfDeposit.Location = New System.Drawing.Point(9, 20)
        Me.txtOfficeOfDeposit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOfficeOfDeposit.MaxLength = 0
        Me.txtOfficeOfDeposit.Name = "txtOfficeOfDeposit"
        Me.txtOfficeOfDeposit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOfficeOfDeposit.Size = New System.Drawing.Size(262, 23)
        Me.txtOfficeOfDeposit.TabIndex = 9
        '
        'frmPallets
        '
        Me.frmPallets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frmPallets.BackColor = System.Drawing.Color.White
        Me.frmPallets.Controls.Add(Me.optMonotainer)
        Me.frmPallets.Controls.Add(Me.optPallet)
        Me.frmPallets.Controls.Add(Me.optNone)
        Me.frmPallets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmPallets.Location = New System.Drawing.Point(9, 196)
        Me.frmPallets.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmPallets.Name = "frmPallets"
        Me.frmPallets.Padding = New System.Windows.Forms.Padding(0)
        Me.frmPallets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmPallets.Size = New System.Drawing.Size(306, 50)
        Me.frmPallets.TabIndex = 24
        Me.frmPallets.TabStop = False
        Me.frmPallets.Text = "Pallets"
        '
        'optMonotainer
        '
        Me.optMonotainer.BackColor = System.Drawing.Color.White
        Me.optMonotainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMonotainer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMonotainer.Location = New System.Drawing.Point(168, 17)
        Me.optMonotainer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optMonotainer.Name = "optMonotainer"
        Me.optMonotainer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMonotainer.Size = New System.Drawing.Size(104, 21)
        Me.optMonotainer.TabIndex = 8
        Me.optMonotainer.TabStop = True
        Me.optMonotainer.Text = "Monotainer"
        Me.optMonotainer.UseVisualStyleBackColor = False
        '
        'optPallet
        '
        Me.optPallet.BackColor = System.Drawing.Color.White
        Me.optPallet.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPallet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPallet.Location = New System.Drawing.Point(84, 17)
        Me.optPallet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPallet.Name = "optPallet"
        Me.optPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPallet.Size = New System.Drawing.Size(66, 21)
        Me.optPallet.TabIndex = 7
        Me.optPallet.TabStop = True
        Me.optPallet.Text = "Pallet"
        Me.optPallet.UseVisualStyleBackColor = False
        '
        'optNone
        '
        Me.optNone.BackColor = System.Drawing.Color.White
        Me.optNone.Checked = True
        Me.optNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNone.Location = New System.Drawing.Point(9, 17)
        Me.optNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNone.Name = "optNone"
        Me.optNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNone.Size = New System.Drawing.Size(57, 21)
        Me.optNone.TabIndex = 6
        Me.optNone.TabStop = True
        Me.optNone.Text = "None"
        Me.optNone.UseVisualStyleBackColor = False
        '
        'frmMailSize
        '
        Me.frmMailSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frmMailSize.BackColor = System.Drawing.Color.White
        Me.frmMailSize.Controls.Add(Me.optOversize)
        Me.frmMailSize.Controls.Add(Me.optStandard)
        Me.frmMailSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmMailSize.Location = New System.Drawing.Point(9, 137)
        Me.frmMailSize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmMailSize.Name = "frmMailSize"
        Me.frmMailSize.Padding = New System.Windows.Forms.Padding(0)
        Me.frmMailSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmMailSize.Size = New System.Drawing.Size(306, 50)
        Me.frmMailSize.TabIndex = 23
        Me.frmMailSize.TabStop = False
        Me.frmMailSize.Text = "Mail Size"
        '
        'optOversize
        '
        Me.optOversize.BackColor = System.Drawing.Color.White
        Me.optOversize.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOversize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOversize.Location = New System.Drawing.Point(140, 17)
        Me.optOversize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optOversize.Name = "optOversize"
        Me.optOversize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOversize.Size = New System.Drawing.Size(163, 21)
        Me.optOversize.TabIndex = 5
        Me.optOversize.TabStop = True
        Me.optOversize.Text = "Oversize"
        Me.optOversize.UseVisualStyleBackColor = False
        '
        'optStandard
        '
        Me.optStandard.BackColor = System.Drawing.Color.White
        Me.optStandard.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStandard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStandard.Location = New System.Drawing.Point(9, 17)
        Me.optStandard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optStandard.Name = "optStandard"
        Me.optStandard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStandard.Size = New System.Drawing.Size(94, 21)
        Me.optStandard.TabIndex = 4
        Me.optStandard.TabStop = True
        Me.optStandard.Text = "Standard"
        Me.optStandard.UseVisualStyleBackColor = False
        '
        'frmMailType
        '
        Me.frmMailType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frmMailType.BackColor = System.Drawing.Color.White
        Me.frmMailType.Controls.Add(Me.optPublicationMailMachineable)
        Me.frmMailType.Controls.Add(Me.optIncentiveLettermailMachineable)
        Me.frmMailType.Controls.Add(Me.optAddressedAdmailMachineable)
        Me.frmMailType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmMailType.Location = New System.Drawing.Point(9, 0)
        Me.frmMailType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmMailType.Name = "frmMailType"
        Me.frmMailType.Padding = New System.Windows.Forms.Padding(0)
        Me.frmMailType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmMailType.Size = New System.Drawing.Size(306, 129)
        Me.frmMailType.TabIndex = 0
        Me.frmMailType.TabStop = False
        Me.frmMailType.Text = "Mail Type"
        '
        'optPublicationMailMachineable
        '
        Me.optPublicationMailMachineable.BackColor = System.Drawing.Color.White
        Me.optPublicationMailMachineable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPublicationMailMachineable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPublicationMailMachineable.Location = New System.Drawing.Point(9, 83)
        Me.optPublicationMailMachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPublicationMailMachineable.Name = "optPublicationMailMachineable"
        Me.optPublicationMailMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPublicationMailMachineable.Size = New System.Drawing.Size(294, 21)
        Me.optPublicationMailMachineable.TabIndex = 3
        Me.optPublicationMailMachineable.TabStop = True
        Me.optPublicationMailMachineable.Text = "Publications Mail Machineable"
        Me.optPublicationMailMachineable.UseVisualStyleBackColor = False
        '
        'optIncentiveLettermailMachineable
        '
        Me.optIncentiveLettermailMachineable.BackColor = System.Drawing.Color.White
        Me.optIncentiveLettermailMachineable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIncentiveLettermailMachineable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIncentiveLettermailMachineable.Location = New System.Drawing.Point(9, 41)
        Me.optIncentiveLettermailMachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIncentiveLettermailMachineable.Name = "optIncentiveLettermailMachineable"
        Me.optIncentiveLettermailMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIncentiveLettermailMachineable.Size = New System.Drawing.Size(294, 42)
        Me.optIncentiveLettermailMachineable.TabIndex = 2
        Me.optIncentiveLettermailMachineable.TabStop = True
        Me.optIncentiveLettermailMachineable.Text = "Incentive Lettermail Machineable"
        Me.optIncentiveLettermailMachineable.UseVisualStyleBackColor = False
        '
        'optAddressedAdmailMachineable
        '
        Me.optAddressedAdmailMachineable.BackColor = System.Drawing.Color.White
        Me.optAddressedAdmailMachineable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAddressedAdmailMachineable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAddressedAdmailMachineable.Location = New System.Drawing.Point(9, 20)
        Me.optAddressedAdmailMachineable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAddressedAdmailMachineable.Name = "optAddressedAdmailMachineable"
        Me.optAddressedAdmailMachineable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAddressedAdmailMachineable.Size = New System.Drawing.Size(294, 21)
        Me.optAddressedAdmailMachineable.TabIndex = 1
        Me.optAddressedAdmailMachineable.TabStop = True
        Me.optAddressedAdmailMachineable.Text = "Personalized Mail Machineable"
        Me.optAddressedAdmailMachineable.UseVisualStyleBackColor = False
        '
        'lblWarning
        '
        Me.lblWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWarning.BackColor = System.Drawing.Color.White
        Me.lblWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblWarning.Location = New System.Drawing.Point(370, 304)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWarning.Size = New System.Drawing.Size(244, 138)
        Me.lblWarning.TabIndex = 31
        '
        'FormMachineableMailPrep2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(618, 448)
        Me.Controls.Add(Me.frameCustomer)
        Me.Controls.Add(Me.cmdProcess)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.frmLabelCounts)
        Me.Controls.Add(Me.frmOrderLabels)
        Me.Controls.Add(Me.frameOfficeOfDeposit)
        Me.Controls.Add(Me.frmPallets)
        Me.Controls.Add(Me.frmMailSize)
        Me.Controls.Add(Me.frmMailType)
        Me.Controls.Add(Me.lblWarning)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = Global.iAddress.My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMachineableMailPrep2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Machineable Mail Preparation"
        Me.frameCustomer.ResumeLayout(False)
        Me.frmLabelCounts.ResumeLayout(False)
        Me.frmLabelCounts.PerformLayout()
        Me.frmOrderLabels.ResumeLayout(False)
        Me.frmOrderLabels.PerformLayout()
        Me.frameOfficeOfDeposit.ResumeLayout(False)
        Me.frameOfficeOfDeposit.PerformLayout()
        Me.frmPallets.ResumeLayout(False)
        Me.frmMailSize.ResumeLayout(False)
        Me.frmMailType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region 
End Class
