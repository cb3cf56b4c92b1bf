<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDSFOrder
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
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents cmdSubmit As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents txtComments As System.Windows.Forms.TextBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtPhonenNumber As System.Windows.Forms.TextBox
	Public WithEvents txtEmailReceipt As System.Windows.Forms.TextBox
	Public WithEvents txtOrderedBy As System.Windows.Forms.TextBox
	Public WithEvents txtExpiryDateYY As System.Windows.Forms.TextBox
	Public WithEvents txtExpiryDateMM As System.Windows.Forms.TextBox
	Public WithEvents txtNameOnCard As System.Windows.Forms.TextBox
	Public WithEvents txtCardNumber As System.Windows.Forms.TextBox
	Public WithEvents txtPONumber As System.Windows.Forms.TextBox
	Public WithEvents optCreditCard As System.Windows.Forms.RadioButton
	Public WithEvents optOnAccount As System.Windows.Forms.RadioButton
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents frmPaymentInfo As System.Windows.Forms.GroupBox
	Public WithEvents _optSelection_8 As System.Windows.Forms.RadioButton
	Public WithEvents _optSelection_7 As System.Windows.Forms.RadioButton
	Public WithEvents _optSelection_6 As System.Windows.Forms.RadioButton
	Public WithEvents _optSelection_5 As System.Windows.Forms.RadioButton
	Public WithEvents _optSelection_4 As System.Windows.Forms.RadioButton
	Public WithEvents _optSelection_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optSelection_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optSelection_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optSelection_0 As System.Windows.Forms.RadioButton
	Public WithEvents _lblPrice_8 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_8 As System.Windows.Forms.Label
	Public WithEvents _lblPrice_7 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_7 As System.Windows.Forms.Label
	Public WithEvents _lblPrice_6 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_6 As System.Windows.Forms.Label
	Public WithEvents _lblPrice_5 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_5 As System.Windows.Forms.Label
	Public WithEvents _lblPrice_4 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_4 As System.Windows.Forms.Label
	Public WithEvents _lblPrice_3 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_3 As System.Windows.Forms.Label
	Public WithEvents _lblPrice_2 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_2 As System.Windows.Forms.Label
	Public WithEvents _lblPrice_1 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_1 As System.Windows.Forms.Label
	Public WithEvents _lblPrice_0 As System.Windows.Forms.Label
	Public WithEvents _lblNumberOfTransaction_0 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDSFOrder))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.cmdSubmit = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.frmPaymentInfo = New System.Windows.Forms.GroupBox()
        Me.txtPhonenNumber = New System.Windows.Forms.TextBox()
        Me.txtEmailReceipt = New System.Windows.Forms.TextBox()
        Me.txtOrderedBy = New System.Windows.Forms.TextBox()
        Me.txtExpiryDateYY = New System.Windows.Forms.TextBox()
        Me.txtExpiryDateMM = New System.Windows.Forms.TextBox()
        Me.txtNameOnCard = New System.Windows.Forms.TextBox()
        Me.txtCardNumber = New System.Windows.Forms.TextBox()
        Me.txtPONumber = New System.Windows.Forms.TextBox()
        Me.optCreditCard = New System.Windows.Forms.RadioButton()
        Me.optOnAccount = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._optSelection_8 = New System.Windows.Forms.RadioButton()
        Me._optSelection_7 = New System.Windows.Forms.RadioButton()
        Me._optSelection_6 = New System.Windows.Forms.RadioButton()
        Me._optSelection_5 = New System.Windows.Forms.RadioButton()
        Me._optSelection_4 = New System.Windows.Forms.RadioButton()
        Me._optSelection_3 = New System.Windows.Forms.RadioButton()
        Me._optSelection_2 = New System.Windows.Forms.RadioButton()
        Me._optSelection_1 = New System.Windows.Forms.RadioButton()
        Me._optSelection_0 = New System.Windows.Forms.RadioButton()
        Me._lblPrice_8 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_8 = New System.Windows.Forms.Label()
        Me._lblPrice_7 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_7 = New System.Windows.Forms.Label()
        Me._lblPrice_6 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_6 = New System.Windows.Forms.Label()
        Me._lblPrice_5 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_5 = New System.Windows.Forms.Label()
        Me._lblPrice_4 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_4 = New System.Windows.Forms.Label()
        Me._lblPrice_3 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_3 = New System.Windows.Forms.Label()
        Me._lblPrice_2 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_2 = New System.Windows.Forms.Label()
        Me._lblPrice_1 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_1 = New System.Windows.Forms.Label()
        Me._lblPrice_0 = New System.Windows.Forms.Label()
        Me._lblNumberOfTransaction_0 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.frmPaymentInfo.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.Color.White
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(9, 551)
        Me.Text1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(374, 92)
        Me.Text1.TabIndex = 55
        Me.Text1.Text = "For further sales information, contact Brightpath Mapping Inc. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sales@brightpath.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "555-0100 ext 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1-800-555-0199 ext. 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdSubmit
        '
        Me.cmdSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSubmit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSubmit.ForeColor = System.Drawing.Color.White
        Me.cmdSubmit.Location = New System.Drawing.Point(392, 591)
        Me.cmdSubmit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSubmit.Size = New System.Drawing.Size(85, 31)
        Me.cmdSubmit.TabIndex = 21
        Me.cmdSubmit.Text = "Submit"
        Me.cmdSubmit.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(504, 591)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.txtComments)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 453)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(580, 90)
        Me.Frame2.TabIndex = 51
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Additional Information"
        '
        'txtComments
        '
        Me.txtComments.AcceptsReturn = True
        Me.txtComments.BackColor = System.Drawing.SystemColors.Window
        Me.txtComments.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtComments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComments.Location = New System.Drawing.Point(9, 20)
        Me.txtComments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtComments.MaxLength = 0
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtComments.Size = New System.Drawing.Size(560, 59)
        Me.txtComments.TabIndex = 14
        '
        'frmPaymentInfo
        '
        Me.frmPaymentInfo.BackColor = System.Drawing.Color.White
        Me.frmPaymentInfo.Controls.Add(Me.txtPhonenNumber)
        Me.frmPaymentInfo.Controls.Add(Me.txtEmailReceipt)
        Me.frmPaymentInfo.Controls.Add(Me.txtOrderedBy)
        Me.frmPaymentInfo.Controls.Add(Me.txtExpiryDateYY)
        Me.frmPaymentInfo.Controls.Add(Me.txtExpiryDateMM)
        Me.frmPaymentInfo.Controls.Add(Me.txtNameOnCard)
        Me.frmPaymentInfo.Controls.Add(Me.txtCardNumber)
        Me.frmPaymentInfo.Controls.Add(Me.txtPONumber)
        Me.frmPaymentInfo.Controls.Add(Me.optCreditCard)
        Me.frmPaymentInfo.Controls.Add(Me.optOnAccount)
        Me.frmPaymentInfo.Controls.Add(Me.Label12)
        Me.frmPaymentInfo.Controls.Add(Me.Label11)
        Me.frmPaymentInfo.Controls.Add(Me.Label9)
        Me.frmPaymentInfo.Controls.Add(Me.Label10)
        Me.frmPaymentInfo.Controls.Add(Me.Label8)
        Me.frmPaymentInfo.Controls.Add(Me.Label7)
        Me.frmPaymentInfo.Controls.Add(Me.Label6)
        Me.frmPaymentInfo.Controls.Add(Me.Label5)
        Me.frmPaymentInfo.Controls.Add(Me.Label4)
        Me.frmPaymentInfo.Controls.Add(Me.Label3)
        Me.frmPaymentInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmPaymentInfo.Location = New System.Drawing.Point(9, 335)
        Me.frmPaymentInfo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmPaymentInfo.Name = "frmPaymentInfo"
        Me.frmPaymentInfo.Padding = New System.Windows.Forms.Padding(0)
        Me.frmPaymentInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmPaymentInfo.Size = New System.Drawing.Size(580, 110)
        Me.frmPaymentInfo.TabIndex = 43
        Me.frmPaymentInfo.TabStop = False
        Me.frmPaymentInfo.Text = "Payment Info"
        '
        'txtPhonenNumber
        '
        Me.txtPhonenNumber.AcceptsReturn = True
        Me.txtPhonenNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhonenNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPhonenNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhonenNumber.Location = New System.Drawing.Point(422, 79)
        Me.txtPhonenNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPhonenNumber.MaxLength = 0
        Me.txtPhonenNumber.Name = "txtPhonenNumber"
        Me.txtPhonenNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPhonenNumber.Size = New System.Drawing.Size(150, 25)
        Me.txtPhonenNumber.TabIndex = 13
        '
        'txtEmailReceipt
        '
        Me.txtEmailReceipt.AcceptsReturn = True
        Me.txtEmailReceipt.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmailReceipt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmailReceipt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmailReceipt.Location = New System.Drawing.Point(133, 49)
        Me.txtEmailReceipt.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEmailReceipt.MaxLength = 0
        Me.txtEmailReceipt.Name = "txtEmailReceipt"
        Me.txtEmailReceipt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmailReceipt.Size = New System.Drawing.Size(439, 25)
        Me.txtEmailReceipt.TabIndex = 11
        '
        'txtOrderedBy
        '
        Me.txtOrderedBy.AcceptsReturn = True
        Me.txtOrderedBy.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrderedBy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrderedBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrderedBy.Location = New System.Drawing.Point(133, 20)
        Me.txtOrderedBy.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOrderedBy.MaxLength = 0
        Me.txtOrderedBy.Name = "txtOrderedBy"
        Me.txtOrderedBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrderedBy.Size = New System.Drawing.Size(439, 25)
        Me.txtOrderedBy.TabIndex = 10
        '
        'txtExpiryDateYY
        '
        Me.txtExpiryDateYY.AcceptsReturn = True
        Me.txtExpiryDateYY.BackColor = System.Drawing.SystemColors.Window
        Me.txtExpiryDateYY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExpiryDateYY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExpiryDateYY.Location = New System.Drawing.Point(271, 148)
        Me.txtExpiryDateYY.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtExpiryDateYY.MaxLength = 2
        Me.txtExpiryDateYY.Name = "txtExpiryDateYY"
        Me.txtExpiryDateYY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExpiryDateYY.Size = New System.Drawing.Size(28, 25)
        Me.txtExpiryDateYY.TabIndex = 19
        '
        'txtExpiryDateMM
        '
        Me.txtExpiryDateMM.AcceptsReturn = True
        Me.txtExpiryDateMM.BackColor = System.Drawing.SystemColors.Window
        Me.txtExpiryDateMM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExpiryDateMM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExpiryDateMM.Location = New System.Drawing.Point(224, 148)
        Me.txtExpiryDateMM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtExpiryDateMM.MaxLength = 2
        Me.txtExpiryDateMM.Name = "txtExpiryDateMM"
        Me.txtExpiryDateMM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExpiryDateMM.Size = New System.Drawing.Size(28, 25)
        Me.txtExpiryDateMM.TabIndex = 18
        '
        'txtNameOnCard
        '
        Me.txtNameOnCard.AcceptsReturn = True
        Me.txtNameOnCard.BackColor = System.Drawing.SystemColors.Window
        Me.txtNameOnCard.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNameOnCard.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNameOnCard.Location = New System.Drawing.Point(224, 197)
        Me.txtNameOnCard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNameOnCard.MaxLength = 0
        Me.txtNameOnCard.Name = "txtNameOnCard"
        Me.txtNameOnCard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNameOnCard.Size = New System.Drawing.Size(348, 25)
        Me.txtNameOnCard.TabIndex = 20
        '
        'txtCardNumber
        '
        Me.txtCardNumber.AcceptsReturn = True
        Me.txtCardNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtCardNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCardNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCardNumber.Location = New System.Drawing.Point(224, 118)
        Me.txtCardNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCardNumber.MaxLength = 0
        Me.txtCardNumber.Name = "txtCardNumber"
        Me.txtCardNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCardNumber.Size = New System.Drawing.Size(348, 25)
        Me.txtCardNumber.TabIndex = 17
        '
        'txtPONumber
        '
        Me.txtPONumber.AcceptsReturn = True
        Me.txtPONumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtPONumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPONumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPONumber.Location = New System.Drawing.Point(133, 79)
        Me.txtPONumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPONumber.MaxLength = 0
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPONumber.Size = New System.Drawing.Size(143, 25)
        Me.txtPONumber.TabIndex = 12
        '
        'optCreditCard
        '
        Me.optCreditCard.BackColor = System.Drawing.SystemColors.Control
        Me.optCreditCard.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCreditCard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCreditCard.Location = New System.Drawing.Point(19, 148)
        Me.optCreditCard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optCreditCard.Name = "optCreditCard"
        Me.optCreditCard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCreditCard.Size = New System.Drawing.Size(104, 26)
        Me.optCreditCard.TabIndex = 16
        Me.optCreditCard.TabStop = True
        Me.optCreditCard.Text = "Credit Card"
        Me.optCreditCard.UseVisualStyleBackColor = False
        '
        'optOnAccount
        '
        Me.optOnAccount.BackColor = System.Drawing.SystemColors.Control
        Me.optOnAccount.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOnAccount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOnAccount.Location = New System.Drawing.Point(19, 118)
        Me.optOnAccount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optOnAccount.Name = "optOnAccount"
        Me.optOnAccount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOnAccount.Size = New System.Drawing.Size(113, 26)
        Me.optOnAccount.TabIndex = 15
        Me.optOnAccount.TabStop = True
        Me.optOnAccount.Text = "On account"
        Me.optOnAccount.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 49)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(122, 21)
        Me.Label12.TabIndex = 54
        Me.Label12.Text = "E-mail: "
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(280, 81)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(132, 21)
        Me.Label11.TabIndex = 53
        Me.Label11.Text = "Phone Number:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(122, 21)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Ordered by: "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(140, 148)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(76, 26)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "Expiry Date"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(103, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(113, 26)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Name on Card"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(271, 177)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(29, 21)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "YY"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(224, 177)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(29, 21)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "MM"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(257, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(10, 21)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "/"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(159, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(57, 26)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Card #"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(65, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(57, 16)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "PO # "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me._optSelection_8)
        Me.Frame1.Controls.Add(Me._optSelection_7)
        Me.Frame1.Controls.Add(Me._optSelection_6)
        Me.Frame1.Controls.Add(Me._optSelection_5)
        Me.Frame1.Controls.Add(Me._optSelection_4)
        Me.Frame1.Controls.Add(Me._optSelection_3)
        Me.Frame1.Controls.Add(Me._optSelection_2)
        Me.Frame1.Controls.Add(Me._optSelection_1)
        Me.Frame1.Controls.Add(Me._optSelection_0)
        Me.Frame1.Controls.Add(Me._lblPrice_8)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_8)
        Me.Frame1.Controls.Add(Me._lblPrice_7)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_7)
        Me.Frame1.Controls.Add(Me._lblPrice_6)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_6)
        Me.Frame1.Controls.Add(Me._lblPrice_5)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_5)
        Me.Frame1.Controls.Add(Me._lblPrice_4)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_4)
        Me.Frame1.Controls.Add(Me._lblPrice_3)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_3)
        Me.Frame1.Controls.Add(Me._lblPrice_2)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_2)
        Me.Frame1.Controls.Add(Me._lblPrice_1)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_1)
        Me.Frame1.Controls.Add(Me._lblPrice_0)
        Me.Frame1.Controls.Add(Me._lblNumberOfTransaction_0)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 0)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(580, 336)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Pricing"
        '
        '_optSelection_8
        '
        Me._optSelection_8.BackColor = System.Drawing.Color.White
        Me._optSelection_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_8.Location = New System.Drawing.Point(495, 305)
        Me._optSelection_8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_8.Name = "_optSelection_8"
        Me._optSelection_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_8.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_8.TabIndex = 9
        Me._optSelection_8.TabStop = True
        Me._optSelection_8.UseVisualStyleBackColor = False
        '
        '_optSelection_7
        '
        Me._optSelection_7.BackColor = System.Drawing.Color.White
        Me._optSelection_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_7.Location = New System.Drawing.Point(495, 276)
        Me._optSelection_7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_7.Name = "_optSelection_7"
        Me._optSelection_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_7.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_7.TabIndex = 8
        Me._optSelection_7.TabStop = True
        Me._optSelection_7.UseVisualStyleBackColor = False
        '
        '_optSelection_6
        '
        Me._optSelection_6.BackColor = System.Drawing.Color.White
        Me._optSelection_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_6.Location = New System.Drawing.Point(495, 246)
        Me._optSelection_6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_6.Name = "_optSelection_6"
        Me._optSelection_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_6.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_6.TabIndex = 7
        Me._optSelection_6.TabStop = True
        Me._optSelection_6.UseVisualStyleBackColor = False
        '
        '_optSelection_5
        '
        Me._optSelection_5.BackColor = System.Drawing.Color.White
        Me._optSelection_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_5.Location = New System.Drawing.Point(495, 217)
        Me._optSelection_5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_5.Name = "_optSelection_5"
        Me._optSelection_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_5.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_5.TabIndex = 6
        Me._optSelection_5.TabStop = True
        Me._optSelection_5.UseVisualStyleBackColor = False
        '
        '_optSelection_4
        '
        Me._optSelection_4.BackColor = System.Drawing.Color.White
        Me._optSelection_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_4.Location = New System.Drawing.Point(495, 187)
        Me._optSelection_4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_4.Name = "_optSelection_4"
        Me._optSelection_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_4.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_4.TabIndex = 5
        Me._optSelection_4.TabStop = True
        Me._optSelection_4.UseVisualStyleBackColor = False
        '
        '_optSelection_3
        '
        Me._optSelection_3.BackColor = System.Drawing.Color.White
        Me._optSelection_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_3.Location = New System.Drawing.Point(495, 158)
        Me._optSelection_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_3.Name = "_optSelection_3"
        Me._optSelection_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_3.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_3.TabIndex = 4
        Me._optSelection_3.TabStop = True
        Me._optSelection_3.UseVisualStyleBackColor = False
        '
        '_optSelection_2
        '
        Me._optSelection_2.BackColor = System.Drawing.Color.White
        Me._optSelection_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_2.Location = New System.Drawing.Point(495, 128)
        Me._optSelection_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_2.Name = "_optSelection_2"
        Me._optSelection_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_2.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_2.TabIndex = 3
        Me._optSelection_2.TabStop = True
        Me._optSelection_2.UseVisualStyleBackColor = False
        '
        '_optSelection_1
        '
        Me._optSelection_1.BackColor = System.Drawing.Color.White
        Me._optSelection_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_1.Location = New System.Drawing.Point(495, 98)
        Me._optSelection_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_1.Name = "_optSelection_1"
        Me._optSelection_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_1.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_1.TabIndex = 2
        Me._optSelection_1.TabStop = True
        Me._optSelection_1.UseVisualStyleBackColor = False
        '
        '_optSelection_0
        '
        Me._optSelection_0.BackColor = System.Drawing.Color.White
        Me._optSelection_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSelection_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSelection_0.Location = New System.Drawing.Point(495, 69)
        Me._optSelection_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._optSelection_0.Name = "_optSelection_0"
        Me._optSelection_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSelection_0.Size = New System.Drawing.Size(29, 17)
        Me._optSelection_0.TabIndex = 1
        Me._optSelection_0.TabStop = True
        Me._optSelection_0.UseVisualStyleBackColor = False
        '
        '_lblPrice_8
        '
        Me._lblPrice_8.BackColor = System.Drawing.Color.White
        Me._lblPrice_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_8.Location = New System.Drawing.Point(252, 305)
        Me._lblPrice_8.Name = "_lblPrice_8"
        Me._lblPrice_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_8.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_8.TabIndex = 42
        Me._lblPrice_8.Text = "$2,000.00"
        Me._lblPrice_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_8
        '
        Me._lblNumberOfTransaction_8.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_8.Location = New System.Drawing.Point(37, 305)
        Me._lblNumberOfTransaction_8.Name = "_lblNumberOfTransaction_8"
        Me._lblNumberOfTransaction_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_8.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_8.TabIndex = 41
        Me._lblNumberOfTransaction_8.Text = "2,000,000"
        Me._lblNumberOfTransaction_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPrice_7
        '
        Me._lblPrice_7.BackColor = System.Drawing.Color.White
        Me._lblPrice_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_7.Location = New System.Drawing.Point(252, 276)
        Me._lblPrice_7.Name = "_lblPrice_7"
        Me._lblPrice_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_7.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_7.TabIndex = 40
        Me._lblPrice_7.Text = "$1,100.00"
        Me._lblPrice_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_7
        '
        Me._lblNumberOfTransaction_7.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_7.Location = New System.Drawing.Point(37, 276)
        Me._lblNumberOfTransaction_7.Name = "_lblNumberOfTransaction_7"
        Me._lblNumberOfTransaction_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_7.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_7.TabIndex = 39
        Me._lblNumberOfTransaction_7.Text = "1,000,000"
        Me._lblNumberOfTransaction_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPrice_6
        '
        Me._lblPrice_6.BackColor = System.Drawing.Color.White
        Me._lblPrice_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_6.Location = New System.Drawing.Point(252, 246)
        Me._lblPrice_6.Name = "_lblPrice_6"
        Me._lblPrice_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_6.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_6.TabIndex = 38
        Me._lblPrice_6.Text = "$600.00"
        Me._lblPrice_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_6
        '
        Me._lblNumberOfTransaction_6.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_6.Location = New System.Drawing.Point(37, 246)
        Me._lblNumberOfTransaction_6.Name = "_lblNumberOfTransaction_6"
        Me._lblNumberOfTransaction_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_6.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_6.TabIndex = 37
        Me._lblNumberOfTransaction_6.Text = "500,000"
        Me._lblNumberOfTransaction_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPrice_5
        '
        Me._lblPrice_5.BackColor = System.Drawing.Color.White
        Me._lblPrice_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_5.Location = New System.Drawing.Point(252, 217)
        Me._lblPrice_5.Name = "_lblPrice_5"
        Me._lblPrice_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_5.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_5.TabIndex = 36
        Me._lblPrice_5.Text = "$350.00"
        Me._lblPrice_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_5
        '
        Me._lblNumberOfTransaction_5.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_5.Location = New System.Drawing.Point(37, 217)
        Me._lblNumberOfTransaction_5.Name = "_lblNumberOfTransaction_5"
        Me._lblNumberOfTransaction_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_5.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_5.TabIndex = 35
        Me._lblNumberOfTransaction_5.Text = "250,000"
        Me._lblNumberOfTransaction_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPrice_4
        '
        Me._lblPrice_4.BackColor = System.Drawing.Color.White
        Me._lblPrice_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_4.Location = New System.Drawing.Point(252, 187)
        Me._lblPrice_4.Name = "_lblPrice_4"
        Me._lblPrice_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_4.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_4.TabIndex = 34
        Me._lblPrice_4.Text = "$150.00"
        Me._lblPrice_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_4
        '
        Me._lblNumberOfTransaction_4.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_4.Location = New System.Drawing.Point(37, 187)
        Me._lblNumberOfTransaction_4.Name = "_lblNumberOfTransaction_4"
        Me._lblNumberOfTransaction_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_4.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_4.TabIndex = 33
        Me._lblNumberOfTransaction_4.Text = "100,000"
        Me._lblNumberOfTransaction_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPrice_3
        '
        Me._lblPrice_3.BackColor = System.Drawing.Color.White
        Me._lblPrice_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_3.Location = New System.Drawing.Point(252, 158)
        Me._lblPrice_3.Name = "_lblPrice_3"
        Me._lblPrice_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_3.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_3.TabIndex = 32
        Me._lblPrice_3.Text = "$120.00"
        Me._lblPrice_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_3
        '
        Me._lblNumberOfTransaction_3.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_3.Location = New System.Drawing.Point(37, 158)
        Me._lblNumberOfTransaction_3.Name = "_lblNumberOfTransaction_3"
        Me._lblNumberOfTransaction_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_3.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_3.TabIndex = 31
        Me._lblNumberOfTransaction_3.Text = "75,000"
        Me._lblNumberOfTransaction_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPrice_2
        '
        Me._lblPrice_2.BackColor = System.Drawing.Color.White
        Me._lblPrice_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_2.Location = New System.Drawing.Point(252, 128)
        Me._lblPrice_2.Name = "_lblPrice_2"
        Me._lblPrice_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_2.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_2.TabIndex = 30
        Me._lblPrice_2.Text = "$80.00"
        Me._lblPrice_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_2
        '
        Me._lblNumberOfTransaction_2.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_2.Location = New System.Drawing.Point(37, 128)
        Me._lblNumberOfTransaction_2.Name = "_lblNumberOfTransaction_2"
        Me._lblNumberOfTransaction_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_2.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_2.TabIndex = 29
        Me._lblNumberOfTransaction_2.Text = "50,000"
        Me._lblNumberOfTransaction_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPrice_1
        '
        Me._lblPrice_1.BackColor = System.Drawing.Color.White
        Me._lblPrice_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_1.Location = New System.Drawing.Point(252, 98)
        Me._lblPrice_1.Name = "_lblPrice_1"
        Me._lblPrice_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_1.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_1.TabIndex = 28
        Me._lblPrice_1.Text = "$45.00"
        Me._lblPrice_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_1
        '
        Me._lblNumberOfTransaction_1.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_1.Location = New System.Drawing.Point(37, 98)
        Me._lblNumberOfTransaction_1.Name = "_lblNumberOfTransaction_1"
        Me._lblNumberOfTransaction_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_1.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_1.TabIndex = 27
        Me._lblNumberOfTransaction_1.Text = "25,000"
        Me._lblNumberOfTransaction_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblPrice_0
        '
        Me._lblPrice_0.BackColor = System.Drawing.Color.White
        Me._lblPrice_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrice_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblPrice_0.Location = New System.Drawing.Point(252, 69)
        Me._lblPrice_0.Name = "_lblPrice_0"
        Me._lblPrice_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrice_0.Size = New System.Drawing.Size(169, 17)
        Me._lblPrice_0.TabIndex = 26
        Me._lblPrice_0.Text = "$20.00"
        Me._lblPrice_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumberOfTransaction_0
        '
        Me._lblNumberOfTransaction_0.BackColor = System.Drawing.Color.White
        Me._lblNumberOfTransaction_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumberOfTransaction_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumberOfTransaction_0.Location = New System.Drawing.Point(37, 69)
        Me._lblNumberOfTransaction_0.Name = "_lblNumberOfTransaction_0"
        Me._lblNumberOfTransaction_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumberOfTransaction_0.Size = New System.Drawing.Size(188, 17)
        Me._lblNumberOfTransaction_0.TabIndex = 25
        Me._lblNumberOfTransaction_0.Text = "10,000"
        Me._lblNumberOfTransaction_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(252, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(178, 21)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Price (Cdn && US)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(28, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(206, 21)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Number of  Transaction"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FormDSFOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(595, 646)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.cmdSubmit)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.frmPaymentInfo)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormDSFOrder"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Walk Sequencing Order Form"
        Me.Frame2.ResumeLayout(False)
        Me.frmPaymentInfo.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
