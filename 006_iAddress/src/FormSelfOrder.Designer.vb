Partial Class FormSelfOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.optNCOA8 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optNCOA7 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optNCOA6 = New System.Windows.Forms.RadioButton()
        Me.lblNCOAInfo0 = New System.Windows.Forms.Label()
        Me.optNCOA5 = New System.Windows.Forms.RadioButton()
        Me.optNCOA4 = New System.Windows.Forms.RadioButton()
        Me.optNCOA0 = New System.Windows.Forms.RadioButton()
        Me.optNCOA3 = New System.Windows.Forms.RadioButton()
        Me.lblNCOAInfo1 = New System.Windows.Forms.Label()
        Me.optNCOA2 = New System.Windows.Forms.RadioButton()
        Me.lblNCOAInfo2 = New System.Windows.Forms.Label()
        Me.optNCOA1 = New System.Windows.Forms.RadioButton()
        Me.lblNCOAInfo3 = New System.Windows.Forms.Label()
        Me.lblNCOAprice8 = New System.Windows.Forms.Label()
        Me.lblNCOAInfo4 = New System.Windows.Forms.Label()
        Me.lblNCOAprice7 = New System.Windows.Forms.Label()
        Me.lblNCOAInfo8 = New System.Windows.Forms.Label()
        Me.lblNCOAprice6 = New System.Windows.Forms.Label()
        Me.lblNCOAInfo5 = New System.Windows.Forms.Label()
        Me.lblNCOAprice5 = New System.Windows.Forms.Label()
        Me.lblNCOAInfo6 = New System.Windows.Forms.Label()
        Me.lblNCOAprice4 = New System.Windows.Forms.Label()
        Me.lblNCOAInfo7 = New System.Windows.Forms.Label()
        Me.lblNCOAprice3 = New System.Windows.Forms.Label()
        Me.lblNCOAprice1 = New System.Windows.Forms.Label()
        Me.lblNCOAprice2 = New System.Windows.Forms.Label()
        Me.lblNCOAprice0 = New System.Windows.Forms.Label()
        Me.tabOrderForms = New System.Windows.Forms.TabControl()
        Me.tabNCOA = New System.Windows.Forms.TabPage()
        Me.tabEmail = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.optEmail7 = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.optEmail6 = New System.Windows.Forms.RadioButton()
        Me.lblEmailInfo0 = New System.Windows.Forms.Label()
        Me.optEmail5 = New System.Windows.Forms.RadioButton()
        Me.optEmail4 = New System.Windows.Forms.RadioButton()
        Me.optEmail0 = New System.Windows.Forms.RadioButton()
        Me.optEmail3 = New System.Windows.Forms.RadioButton()
        Me.lblEmailInfo1 = New System.Windows.Forms.Label()
        Me.optEmail2 = New System.Windows.Forms.RadioButton()
        Me.lblEmailInfo2 = New System.Windows.Forms.Label()
        Me.optEmail1 = New System.Windows.Forms.RadioButton()
        Me.lblEmailInfo3 = New System.Windows.Forms.Label()
        Me.lblEmailInfo4 = New System.Windows.Forms.Label()
        Me.lblEmailPrice7 = New System.Windows.Forms.Label()
        Me.lblEmailPrice6 = New System.Windows.Forms.Label()
        Me.lblEmailInfo5 = New System.Windows.Forms.Label()
        Me.lblEmailPrice5 = New System.Windows.Forms.Label()
        Me.lblEmailInfo6 = New System.Windows.Forms.Label()
        Me.lblEmailPrice4 = New System.Windows.Forms.Label()
        Me.lblEmailInfo7 = New System.Windows.Forms.Label()
        Me.lblEmailPrice3 = New System.Windows.Forms.Label()
        Me.lblEmailPrice1 = New System.Windows.Forms.Label()
        Me.lblEmailPrice2 = New System.Windows.Forms.Label()
        Me.lblEmailPrice0 = New System.Windows.Forms.Label()
        Me.tabPhone = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.optPhone7 = New System.Windows.Forms.RadioButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.optPhone6 = New System.Windows.Forms.RadioButton()
        Me.lblPhoneInfo0 = New System.Windows.Forms.Label()
        Me.optPhone5 = New System.Windows.Forms.RadioButton()
        Me.optPhone4 = New System.Windows.Forms.RadioButton()
        Me.optPhone0 = New System.Windows.Forms.RadioButton()
        Me.optPhone3 = New System.Windows.Forms.RadioButton()
        Me.lblPhoneInfo1 = New System.Windows.Forms.Label()
        Me.optPhone2 = New System.Windows.Forms.RadioButton()
        Me.lblPhoneInfo2 = New System.Windows.Forms.Label()
        Me.optPhone1 = New System.Windows.Forms.RadioButton()
        Me.lblPhoneInfo3 = New System.Windows.Forms.Label()
        Me.lblPhoneInfo4 = New System.Windows.Forms.Label()
        Me.lblPhonePrice7 = New System.Windows.Forms.Label()
        Me.lblPhonePrice6 = New System.Windows.Forms.Label()
        Me.lblPhoneInfo5 = New System.Windows.Forms.Label()
        Me.lblPhonePrice5 = New System.Windows.Forms.Label()
        Me.lblPhoneInfo6 = New System.Windows.Forms.Label()
        Me.lblPhonePrice4 = New System.Windows.Forms.Label()
        Me.lblPhoneInfo7 = New System.Windows.Forms.Label()
        Me.lblPhonePrice3 = New System.Windows.Forms.Label()
        Me.lblPhonePrice1 = New System.Windows.Forms.Label()
        Me.lblPhonePrice2 = New System.Windows.Forms.Label()
        Me.lblPhonePrice0 = New System.Windows.Forms.Label()
        Me.tabIntCorrection = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.optIntCorr7 = New System.Windows.Forms.RadioButton()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.optIntCorr6 = New System.Windows.Forms.RadioButton()
        Me.lblIntCorrInfo0 = New System.Windows.Forms.Label()
        Me.optIntCorr5 = New System.Windows.Forms.RadioButton()
        Me.optIntCorr4 = New System.Windows.Forms.RadioButton()
        Me.optIntCorr0 = New System.Windows.Forms.RadioButton()
        Me.optIntCorr3 = New System.Windows.Forms.RadioButton()
        Me.lblIntCorrInfo1 = New System.Windows.Forms.Label()
        Me.optIntCorr2 = New System.Windows.Forms.RadioButton()
        Me.lblIntCorrInfo2 = New System.Windows.Forms.Label()
        Me.optIntCorr1 = New System.Windows.Forms.RadioButton()
        Me.lblIntCorrInfo3 = New System.Windows.Forms.Label()
        Me.lblIntCorrInfo4 = New System.Windows.Forms.Label()
        Me.lblIntCorrPrice7 = New System.Windows.Forms.Label()
        Me.lblIntCorrPrice6 = New System.Windows.Forms.Label()
        Me.lblIntCorrInfo5 = New System.Windows.Forms.Label()
        Me.lblIntCorrPrice5 = New System.Windows.Forms.Label()
        Me.lblIntCorrInfo6 = New System.Windows.Forms.Label()
        Me.lblIntCorrPrice4 = New System.Windows.Forms.Label()
        Me.lblIntCorrInfo7 = New System.Windows.Forms.Label()
        Me.lblIntCorrPrice3 = New System.Windows.Forms.Label()
        Me.lblIntCorrPrice1 = New System.Windows.Forms.Label()
        Me.lblIntCorrPrice2 = New System.Windows.Forms.Label()
        Me.lblIntCorrPrice0 = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.frmPaymentInfo.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tabOrderForms.SuspendLayout()
        Me.tabNCOA.SuspendLayout()
        Me.tabEmail.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tabPhone.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.tabIntCorrection.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.Color.White
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(9, 575)
        Me.Text1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(374, 71)
        Me.Text1.TabIndex = 55
        Me.Text1.Text = "For further sales information, contact Northwind Data Inc. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sales@northwind-data.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "555-010-0100 ext 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1-800-555-0199 ext. 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdSubmit
        '
        Me.cmdSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSubmit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSubmit.ForeColor = System.Drawing.Color.White
        Me.cmdSubmit.Location = New System.Drawing.Point(392, 615)
        Me.cmdSubmit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSubmit.Size = New System.Drawing.Size(85, 31)
        Me.cmdSubmit.TabIndex = 6
        Me.cmdSubmit.Text = "Submit"
        Me.cmdSubmit.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(504, 615)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.txtComments)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 477)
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
        Me.txtComments.TabIndex = 5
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
        Me.frmPaymentInfo.Location = New System.Drawing.Point(9, 359)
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
        Me.txtPhonenNumber.Location = New System.Drawing.Point(467, 79)
        Me.txtPhonenNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPhonenNumber.MaxLength = 0
        Me.txtPhonenNumber.Name = "txtPhonenNumber"
        Me.txtPhonenNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPhonenNumber.Size = New System.Drawing.Size(105, 23)
        Me.txtPhonenNumber.TabIndex = 4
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
        Me.txtEmailReceipt.Size = New System.Drawing.Size(439, 23)
        Me.txtEmailReceipt.TabIndex = 2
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
        Me.txtOrderedBy.Size = New System.Drawing.Size(439, 23)
        Me.txtOrderedBy.TabIndex = 1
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
        Me.txtExpiryDateYY.Size = New System.Drawing.Size(28, 23)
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
        Me.txtExpiryDateMM.Size = New System.Drawing.Size(28, 23)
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
        Me.txtNameOnCard.Size = New System.Drawing.Size(348, 23)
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
        Me.txtCardNumber.Size = New System.Drawing.Size(348, 23)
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
        Me.txtPONumber.Size = New System.Drawing.Size(143, 23)
        Me.txtPONumber.TabIndex = 3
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
        Me.Label11.Size = New System.Drawing.Size(181, 21)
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
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA8, 2, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA7, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA6, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo0, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA5, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA4, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA0, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA3, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA2, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.optNCOA1, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice8, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo4, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice7, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo8, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice6, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo5, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice5, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo6, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice4, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAInfo7, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice3, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice2, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNCOAprice0, 1, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(15, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 10
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(537, 294)
        Me.TableLayoutPanel1.TabIndex = 43
        '
        'optNCOA8
        '
        Me.optNCOA8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA8.BackColor = System.Drawing.Color.White
        Me.optNCOA8.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA8.Location = New System.Drawing.Point(484, 266)
        Me.optNCOA8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA8.Name = "optNCOA8"
        Me.optNCOA8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA8.Size = New System.Drawing.Size(49, 23)
        Me.optNCOA8.TabIndex = 9
        Me.optNCOA8.TabStop = True
        Me.optNCOA8.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(244, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(233, 28)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Price (Cdn && US)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optNCOA7
        '
        Me.optNCOA7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA7.BackColor = System.Drawing.Color.White
        Me.optNCOA7.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA7.Location = New System.Drawing.Point(484, 237)
        Me.optNCOA7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA7.Name = "optNCOA7"
        Me.optNCOA7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA7.Size = New System.Drawing.Size(49, 20)
        Me.optNCOA7.TabIndex = 8
        Me.optNCOA7.TabStop = True
        Me.optNCOA7.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(233, 28)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Number of  Transactions"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optNCOA6
        '
        Me.optNCOA6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA6.BackColor = System.Drawing.Color.White
        Me.optNCOA6.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA6.Location = New System.Drawing.Point(484, 208)
        Me.optNCOA6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA6.Name = "optNCOA6"
        Me.optNCOA6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA6.Size = New System.Drawing.Size(49, 20)
        Me.optNCOA6.TabIndex = 7
        Me.optNCOA6.TabStop = True
        Me.optNCOA6.UseVisualStyleBackColor = False
        '
        'lblNCOAInfo0
        '
        Me.lblNCOAInfo0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo0.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo0.Location = New System.Drawing.Point(4, 30)
        Me.lblNCOAInfo0.Name = "lblNCOAInfo0"
        Me.lblNCOAInfo0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo0.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAInfo0.TabIndex = 25
        Me.lblNCOAInfo0.Text = "10,000"
        Me.lblNCOAInfo0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optNCOA5
        '
        Me.optNCOA5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA5.BackColor = System.Drawing.Color.White
        Me.optNCOA5.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA5.Location = New System.Drawing.Point(484, 179)
        Me.optNCOA5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA5.Name = "optNCOA5"
        Me.optNCOA5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA5.Size = New System.Drawing.Size(49, 20)
        Me.optNCOA5.TabIndex = 6
        Me.optNCOA5.TabStop = True
        Me.optNCOA5.UseVisualStyleBackColor = False
        '
        'optNCOA4
        '
        Me.optNCOA4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA4.BackColor = System.Drawing.Color.White
        Me.optNCOA4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA4.Location = New System.Drawing.Point(484, 150)
        Me.optNCOA4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA4.Name = "optNCOA4"
        Me.optNCOA4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA4.Size = New System.Drawing.Size(49, 20)
        Me.optNCOA4.TabIndex = 5
        Me.optNCOA4.TabStop = True
        Me.optNCOA4.UseVisualStyleBackColor = False
        '
        'optNCOA0
        '
        Me.optNCOA0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA0.BackColor = System.Drawing.Color.White
        Me.optNCOA0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA0.Location = New System.Drawing.Point(484, 34)
        Me.optNCOA0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA0.Name = "optNCOA0"
        Me.optNCOA0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA0.Size = New System.Drawing.Size(49, 20)
        Me.optNCOA0.TabIndex = 1
        Me.optNCOA0.TabStop = True
        Me.optNCOA0.UseVisualStyleBackColor = False
        '
        'optNCOA3
        '
        Me.optNCOA3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA3.BackColor = System.Drawing.Color.White
        Me.optNCOA3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA3.Location = New System.Drawing.Point(484, 121)
        Me.optNCOA3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA3.Name = "optNCOA3"
        Me.optNCOA3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA3.Size = New System.Drawing.Size(49, 20)
        Me.optNCOA3.TabIndex = 4
        Me.optNCOA3.TabStop = True
        Me.optNCOA3.UseVisualStyleBackColor = False
        '
        'lblNCOAInfo1
        '
        Me.lblNCOAInfo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo1.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo1.Location = New System.Drawing.Point(4, 59)
        Me.lblNCOAInfo1.Name = "lblNCOAInfo1"
        Me.lblNCOAInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo1.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAInfo1.TabIndex = 27
        Me.lblNCOAInfo1.Text = "25,000"
        Me.lblNCOAInfo1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optNCOA2
        '
        Me.optNCOA2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA2.BackColor = System.Drawing.Color.White
        Me.optNCOA2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA2.Location = New System.Drawing.Point(484, 92)
        Me.optNCOA2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA2.Name = "optNCOA2"
        Me.optNCOA2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA2.Size = New System.Drawing.Size(49, 20)
        Me.optNCOA2.TabIndex = 3
        Me.optNCOA2.TabStop = True
        Me.optNCOA2.UseVisualStyleBackColor = False
        '
        'lblNCOAInfo2
        '
        Me.lblNCOAInfo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo2.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo2.Location = New System.Drawing.Point(4, 88)
        Me.lblNCOAInfo2.Name = "lblNCOAInfo2"
        Me.lblNCOAInfo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo2.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAInfo2.TabIndex = 29
        Me.lblNCOAInfo2.Text = "50,000"
        Me.lblNCOAInfo2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optNCOA1
        '
        Me.optNCOA1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optNCOA1.BackColor = System.Drawing.Color.White
        Me.optNCOA1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNCOA1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNCOA1.Location = New System.Drawing.Point(484, 63)
        Me.optNCOA1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNCOA1.Name = "optNCOA1"
        Me.optNCOA1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNCOA1.Size = New System.Drawing.Size(49, 20)
        Me.optNCOA1.TabIndex = 2
        Me.optNCOA1.TabStop = True
        Me.optNCOA1.UseVisualStyleBackColor = False
        '
        'lblNCOAInfo3
        '
        Me.lblNCOAInfo3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo3.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo3.Location = New System.Drawing.Point(4, 117)
        Me.lblNCOAInfo3.Name = "lblNCOAInfo3"
        Me.lblNCOAInfo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo3.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAInfo3.TabIndex = 31
        Me.lblNCOAInfo3.Text = "75,000"
        Me.lblNCOAInfo3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice8
        '
        Me.lblNCOAprice8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice8.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice8.Location = New System.Drawing.Point(244, 262)
        Me.lblNCOAprice8.Name = "lblNCOAprice8"
        Me.lblNCOAprice8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice8.Size = New System.Drawing.Size(233, 31)
        Me.lblNCOAprice8.TabIndex = 42
        Me.lblNCOAprice8.Text = "$3,000.00"
        Me.lblNCOAprice8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAInfo4
        '
        Me.lblNCOAInfo4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo4.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo4.Location = New System.Drawing.Point(4, 146)
        Me.lblNCOAInfo4.Name = "lblNCOAInfo4"
        Me.lblNCOAInfo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo4.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAInfo4.TabIndex = 33
        Me.lblNCOAInfo4.Text = "100,000"
        Me.lblNCOAInfo4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice7
        '
        Me.lblNCOAprice7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice7.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice7.Location = New System.Drawing.Point(244, 233)
        Me.lblNCOAprice7.Name = "lblNCOAprice7"
        Me.lblNCOAprice7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice7.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAprice7.TabIndex = 40
        Me.lblNCOAprice7.Text = "$1,500.00"
        Me.lblNCOAprice7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAInfo8
        '
        Me.lblNCOAInfo8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo8.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo8.Location = New System.Drawing.Point(4, 262)
        Me.lblNCOAInfo8.Name = "lblNCOAInfo8"
        Me.lblNCOAInfo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo8.Size = New System.Drawing.Size(233, 31)
        Me.lblNCOAInfo8.TabIndex = 41
        Me.lblNCOAInfo8.Text = "2,000,000"
        Me.lblNCOAInfo8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice6
        '
        Me.lblNCOAprice6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice6.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice6.Location = New System.Drawing.Point(244, 204)
        Me.lblNCOAprice6.Name = "lblNCOAprice6"
        Me.lblNCOAprice6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice6.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAprice6.TabIndex = 38
        Me.lblNCOAprice6.Text = "$1,000.00"
        Me.lblNCOAprice6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAInfo5
        '
        Me.lblNCOAInfo5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo5.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo5.Location = New System.Drawing.Point(4, 175)
        Me.lblNCOAInfo5.Name = "lblNCOAInfo5"
        Me.lblNCOAInfo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo5.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAInfo5.TabIndex = 35
        Me.lblNCOAInfo5.Text = "250,000"
        Me.lblNCOAInfo5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice5
        '
        Me.lblNCOAprice5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice5.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice5.Location = New System.Drawing.Point(244, 175)
        Me.lblNCOAprice5.Name = "lblNCOAprice5"
        Me.lblNCOAprice5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice5.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAprice5.TabIndex = 36
        Me.lblNCOAprice5.Text = "$500.00"
        Me.lblNCOAprice5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAInfo6
        '
        Me.lblNCOAInfo6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo6.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo6.Location = New System.Drawing.Point(4, 204)
        Me.lblNCOAInfo6.Name = "lblNCOAInfo6"
        Me.lblNCOAInfo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo6.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAInfo6.TabIndex = 37
        Me.lblNCOAInfo6.Text = "500,000"
        Me.lblNCOAInfo6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice4
        '
        Me.lblNCOAprice4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice4.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice4.Location = New System.Drawing.Point(244, 146)
        Me.lblNCOAprice4.Name = "lblNCOAprice4"
        Me.lblNCOAprice4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice4.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAprice4.TabIndex = 34
        Me.lblNCOAprice4.Text = "$250.00"
        Me.lblNCOAprice4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAInfo7
        '
        Me.lblNCOAInfo7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAInfo7.BackColor = System.Drawing.Color.White
        Me.lblNCOAInfo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAInfo7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAInfo7.Location = New System.Drawing.Point(4, 233)
        Me.lblNCOAInfo7.Name = "lblNCOAInfo7"
        Me.lblNCOAInfo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAInfo7.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAInfo7.TabIndex = 39
        Me.lblNCOAInfo7.Text = "1,000,000"
        Me.lblNCOAInfo7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice3
        '
        Me.lblNCOAprice3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice3.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice3.Location = New System.Drawing.Point(244, 117)
        Me.lblNCOAprice3.Name = "lblNCOAprice3"
        Me.lblNCOAprice3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice3.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAprice3.TabIndex = 32
        Me.lblNCOAprice3.Text = "$187.50"
        Me.lblNCOAprice3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice1
        '
        Me.lblNCOAprice1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice1.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice1.Location = New System.Drawing.Point(244, 59)
        Me.lblNCOAprice1.Name = "lblNCOAprice1"
        Me.lblNCOAprice1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice1.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAprice1.TabIndex = 28
        Me.lblNCOAprice1.Text = "$100.00"
        Me.lblNCOAprice1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice2
        '
        Me.lblNCOAprice2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice2.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice2.Location = New System.Drawing.Point(244, 88)
        Me.lblNCOAprice2.Name = "lblNCOAprice2"
        Me.lblNCOAprice2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice2.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAprice2.TabIndex = 30
        Me.lblNCOAprice2.Text = "$130.00"
        Me.lblNCOAprice2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblNCOAprice0
        '
        Me.lblNCOAprice0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNCOAprice0.BackColor = System.Drawing.Color.White
        Me.lblNCOAprice0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNCOAprice0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNCOAprice0.Location = New System.Drawing.Point(244, 30)
        Me.lblNCOAprice0.Name = "lblNCOAprice0"
        Me.lblNCOAprice0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNCOAprice0.Size = New System.Drawing.Size(233, 28)
        Me.lblNCOAprice0.TabIndex = 26
        Me.lblNCOAprice0.Text = "$80.00"
        Me.lblNCOAprice0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabOrderForms
        '
        Me.tabOrderForms.Controls.Add(Me.tabNCOA)
        Me.tabOrderForms.Controls.Add(Me.tabEmail)
        Me.tabOrderForms.Controls.Add(Me.tabPhone)
        Me.tabOrderForms.Controls.Add(Me.tabIntCorrection)
        Me.tabOrderForms.Location = New System.Drawing.Point(9, 12)
        Me.tabOrderForms.Name = "tabOrderForms"
        Me.tabOrderForms.SelectedIndex = 0
        Me.tabOrderForms.Size = New System.Drawing.Size(580, 340)
        Me.tabOrderForms.TabIndex = 0
        '
        'tabNCOA
        '
        Me.tabNCOA.Controls.Add(Me.TableLayoutPanel1)
        Me.tabNCOA.Location = New System.Drawing.Point(4, 25)
        Me.tabNCOA.Name = "tabNCOA"
        Me.tabNCOA.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNCOA.Size = New System.Drawing.Size(572, 311)
        Me.tabNCOA.TabIndex = 0
        Me.tabNCOA.Text = "NCOA"
        Me.tabNCOA.UseVisualStyleBackColor = True
        '
        'tabEmail
        '
        Me.tabEmail.Controls.Add(Me.TableLayoutPanel2)
        Me.tabEmail.Location = New System.Drawing.Point(4, 25)
        Me.tabEmail.Name = "tabEmail"
        Me.tabEmail.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEmail.Size = New System.Drawing.Size(572, 311)
        Me.tabEmail.TabIndex = 1
        Me.tabEmail.Text = "Email Validation"
        Me.tabEmail.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.optEmail7, 2, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.Label14, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.optEmail6, 2, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailInfo0, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.optEmail5, 2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.optEmail4, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.optEmail0, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.optEmail3, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailInfo1, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.optEmail2, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailInfo2, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.optEmail1, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailInfo3, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailInfo4, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailPrice7, 1, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailPrice6, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailInfo5, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailPrice5, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailInfo6, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailPrice4, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailInfo7, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailPrice3, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailPrice1, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailPrice2, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lblEmailPrice0, 1, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(18, 8)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 9
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(537, 294)
        Me.TableLayoutPanel2.TabIndex = 44
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(244, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(233, 31)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Price (Cdn && US)"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optEmail7
        '
        Me.optEmail7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEmail7.BackColor = System.Drawing.Color.White
        Me.optEmail7.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEmail7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEmail7.Location = New System.Drawing.Point(484, 261)
        Me.optEmail7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEmail7.Name = "optEmail7"
        Me.optEmail7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEmail7.Size = New System.Drawing.Size(49, 28)
        Me.optEmail7.TabIndex = 8
        Me.optEmail7.TabStop = True
        Me.optEmail7.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(4, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(233, 31)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Number of  Transactions"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optEmail6
        '
        Me.optEmail6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEmail6.BackColor = System.Drawing.Color.White
        Me.optEmail6.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEmail6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEmail6.Location = New System.Drawing.Point(484, 229)
        Me.optEmail6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEmail6.Name = "optEmail6"
        Me.optEmail6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEmail6.Size = New System.Drawing.Size(49, 23)
        Me.optEmail6.TabIndex = 7
        Me.optEmail6.TabStop = True
        Me.optEmail6.UseVisualStyleBackColor = False
        '
        'lblEmailInfo0
        '
        Me.lblEmailInfo0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailInfo0.BackColor = System.Drawing.Color.White
        Me.lblEmailInfo0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailInfo0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailInfo0.Location = New System.Drawing.Point(4, 33)
        Me.lblEmailInfo0.Name = "lblEmailInfo0"
        Me.lblEmailInfo0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailInfo0.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailInfo0.TabIndex = 25
        Me.lblEmailInfo0.Text = "500"
        Me.lblEmailInfo0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optEmail5
        '
        Me.optEmail5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEmail5.BackColor = System.Drawing.Color.White
        Me.optEmail5.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEmail5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEmail5.Location = New System.Drawing.Point(484, 197)
        Me.optEmail5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEmail5.Name = "optEmail5"
        Me.optEmail5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEmail5.Size = New System.Drawing.Size(49, 23)
        Me.optEmail5.TabIndex = 6
        Me.optEmail5.TabStop = True
        Me.optEmail5.UseVisualStyleBackColor = False
        '
        'optEmail4
        '
        Me.optEmail4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEmail4.BackColor = System.Drawing.Color.White
        Me.optEmail4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEmail4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEmail4.Location = New System.Drawing.Point(484, 165)
        Me.optEmail4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEmail4.Name = "optEmail4"
        Me.optEmail4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEmail4.Size = New System.Drawing.Size(49, 23)
        Me.optEmail4.TabIndex = 5
        Me.optEmail4.TabStop = True
        Me.optEmail4.UseVisualStyleBackColor = False
        '
        'optEmail0
        '
        Me.optEmail0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEmail0.BackColor = System.Drawing.Color.White
        Me.optEmail0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEmail0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEmail0.Location = New System.Drawing.Point(484, 37)
        Me.optEmail0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEmail0.Name = "optEmail0"
        Me.optEmail0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEmail0.Size = New System.Drawing.Size(49, 23)
        Me.optEmail0.TabIndex = 1
        Me.optEmail0.TabStop = True
        Me.optEmail0.UseVisualStyleBackColor = False
        '
        'optEmail3
        '
        Me.optEmail3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEmail3.BackColor = System.Drawing.Color.White
        Me.optEmail3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEmail3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEmail3.Location = New System.Drawing.Point(484, 133)
        Me.optEmail3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEmail3.Name = "optEmail3"
        Me.optEmail3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEmail3.Size = New System.Drawing.Size(49, 23)
        Me.optEmail3.TabIndex = 4
        Me.optEmail3.TabStop = True
        Me.optEmail3.UseVisualStyleBackColor = False
        '
        'lblEmailInfo1
        '
        Me.lblEmailInfo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailInfo1.BackColor = System.Drawing.Color.White
        Me.lblEmailInfo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailInfo1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailInfo1.Location = New System.Drawing.Point(4, 65)
        Me.lblEmailInfo1.Name = "lblEmailInfo1"
        Me.lblEmailInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailInfo1.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailInfo1.TabIndex = 27
        Me.lblEmailInfo1.Text = "1,000"
        Me.lblEmailInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optEmail2
        '
        Me.optEmail2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEmail2.BackColor = System.Drawing.Color.White
        Me.optEmail2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEmail2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEmail2.Location = New System.Drawing.Point(484, 101)
        Me.optEmail2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEmail2.Name = "optEmail2"
        Me.optEmail2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEmail2.Size = New System.Drawing.Size(49, 23)
        Me.optEmail2.TabIndex = 3
        Me.optEmail2.TabStop = True
        Me.optEmail2.UseVisualStyleBackColor = False
        '
        'lblEmailInfo2
        '
        Me.lblEmailInfo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailInfo2.BackColor = System.Drawing.Color.White
        Me.lblEmailInfo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailInfo2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailInfo2.Location = New System.Drawing.Point(4, 97)
        Me.lblEmailInfo2.Name = "lblEmailInfo2"
        Me.lblEmailInfo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailInfo2.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailInfo2.TabIndex = 29
        Me.lblEmailInfo2.Text = "2,500"
        Me.lblEmailInfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optEmail1
        '
        Me.optEmail1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optEmail1.BackColor = System.Drawing.Color.White
        Me.optEmail1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEmail1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEmail1.Location = New System.Drawing.Point(484, 69)
        Me.optEmail1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEmail1.Name = "optEmail1"
        Me.optEmail1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEmail1.Size = New System.Drawing.Size(49, 23)
        Me.optEmail1.TabIndex = 2
        Me.optEmail1.TabStop = True
        Me.optEmail1.UseVisualStyleBackColor = False
        '
        'lblEmailInfo3
        '
        Me.lblEmailInfo3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailInfo3.BackColor = System.Drawing.Color.White
        Me.lblEmailInfo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailInfo3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailInfo3.Location = New System.Drawing.Point(4, 129)
        Me.lblEmailInfo3.Name = "lblEmailInfo3"
        Me.lblEmailInfo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailInfo3.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailInfo3.TabIndex = 31
        Me.lblEmailInfo3.Text = "5,000"
        Me.lblEmailInfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailInfo4
        '
        Me.lblEmailInfo4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailInfo4.BackColor = System.Drawing.Color.White
        Me.lblEmailInfo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailInfo4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailInfo4.Location = New System.Drawing.Point(4, 161)
        Me.lblEmailInfo4.Name = "lblEmailInfo4"
        Me.lblEmailInfo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailInfo4.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailInfo4.TabIndex = 33
        Me.lblEmailInfo4.Text = "10,000"
        Me.lblEmailInfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailPrice7
        '
        Me.lblEmailPrice7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailPrice7.BackColor = System.Drawing.Color.White
        Me.lblEmailPrice7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailPrice7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailPrice7.Location = New System.Drawing.Point(244, 257)
        Me.lblEmailPrice7.Name = "lblEmailPrice7"
        Me.lblEmailPrice7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailPrice7.Size = New System.Drawing.Size(233, 36)
        Me.lblEmailPrice7.TabIndex = 40
        Me.lblEmailPrice7.Text = "$2,500.00"
        Me.lblEmailPrice7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailPrice6
        '
        Me.lblEmailPrice6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailPrice6.BackColor = System.Drawing.Color.White
        Me.lblEmailPrice6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailPrice6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailPrice6.Location = New System.Drawing.Point(244, 225)
        Me.lblEmailPrice6.Name = "lblEmailPrice6"
        Me.lblEmailPrice6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailPrice6.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailPrice6.TabIndex = 38
        Me.lblEmailPrice6.Text = "$1,300.00"
        Me.lblEmailPrice6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailInfo5
        '
        Me.lblEmailInfo5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailInfo5.BackColor = System.Drawing.Color.White
        Me.lblEmailInfo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailInfo5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailInfo5.Location = New System.Drawing.Point(4, 193)
        Me.lblEmailInfo5.Name = "lblEmailInfo5"
        Me.lblEmailInfo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailInfo5.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailInfo5.TabIndex = 35
        Me.lblEmailInfo5.Text = "25,000"
        Me.lblEmailInfo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailPrice5
        '
        Me.lblEmailPrice5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailPrice5.BackColor = System.Drawing.Color.White
        Me.lblEmailPrice5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailPrice5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailPrice5.Location = New System.Drawing.Point(244, 193)
        Me.lblEmailPrice5.Name = "lblEmailPrice5"
        Me.lblEmailPrice5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailPrice5.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailPrice5.TabIndex = 36
        Me.lblEmailPrice5.Text = "$675.00"
        Me.lblEmailPrice5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailInfo6
        '
        Me.lblEmailInfo6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailInfo6.BackColor = System.Drawing.Color.White
        Me.lblEmailInfo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailInfo6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailInfo6.Location = New System.Drawing.Point(4, 225)
        Me.lblEmailInfo6.Name = "lblEmailInfo6"
        Me.lblEmailInfo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailInfo6.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailInfo6.TabIndex = 37
        Me.lblEmailInfo6.Text = "50,000"
        Me.lblEmailInfo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailPrice4
        '
        Me.lblEmailPrice4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailPrice4.BackColor = System.Drawing.Color.White
        Me.lblEmailPrice4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailPrice4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailPrice4.Location = New System.Drawing.Point(244, 161)
        Me.lblEmailPrice4.Name = "lblEmailPrice4"
        Me.lblEmailPrice4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailPrice4.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailPrice4.TabIndex = 34
        Me.lblEmailPrice4.Text = "$280.00"
        Me.lblEmailPrice4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailInfo7
        '
        Me.lblEmailInfo7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailInfo7.BackColor = System.Drawing.Color.White
        Me.lblEmailInfo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailInfo7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailInfo7.Location = New System.Drawing.Point(4, 257)
        Me.lblEmailInfo7.Name = "lblEmailInfo7"
        Me.lblEmailInfo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailInfo7.Size = New System.Drawing.Size(233, 36)
        Me.lblEmailInfo7.TabIndex = 39
        Me.lblEmailInfo7.Text = "100,000"
        Me.lblEmailInfo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailPrice3
        '
        Me.lblEmailPrice3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailPrice3.BackColor = System.Drawing.Color.White
        Me.lblEmailPrice3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailPrice3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailPrice3.Location = New System.Drawing.Point(244, 129)
        Me.lblEmailPrice3.Name = "lblEmailPrice3"
        Me.lblEmailPrice3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailPrice3.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailPrice3.TabIndex = 32
        Me.lblEmailPrice3.Text = "$145.50"
        Me.lblEmailPrice3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailPrice1
        '
        Me.lblEmailPrice1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailPrice1.BackColor = System.Drawing.Color.White
        Me.lblEmailPrice1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailPrice1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailPrice1.Location = New System.Drawing.Point(244, 65)
        Me.lblEmailPrice1.Name = "lblEmailPrice1"
        Me.lblEmailPrice1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailPrice1.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailPrice1.TabIndex = 28
        Me.lblEmailPrice1.Text = "$35.00"
        Me.lblEmailPrice1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailPrice2
        '
        Me.lblEmailPrice2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailPrice2.BackColor = System.Drawing.Color.White
        Me.lblEmailPrice2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailPrice2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailPrice2.Location = New System.Drawing.Point(244, 97)
        Me.lblEmailPrice2.Name = "lblEmailPrice2"
        Me.lblEmailPrice2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailPrice2.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailPrice2.TabIndex = 30
        Me.lblEmailPrice2.Text = "$75.00"
        Me.lblEmailPrice2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmailPrice0
        '
        Me.lblEmailPrice0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailPrice0.BackColor = System.Drawing.Color.White
        Me.lblEmailPrice0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailPrice0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailPrice0.Location = New System.Drawing.Point(244, 33)
        Me.lblEmailPrice0.Name = "lblEmailPrice0"
        Me.lblEmailPrice0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailPrice0.Size = New System.Drawing.Size(233, 31)
        Me.lblEmailPrice0.TabIndex = 26
        Me.lblEmailPrice0.Text = "$18.00"
        Me.lblEmailPrice0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabPhone
        '
        Me.tabPhone.Controls.Add(Me.TableLayoutPanel3)
        Me.tabPhone.Location = New System.Drawing.Point(4, 25)
        Me.tabPhone.Name = "tabPhone"
        Me.tabPhone.Size = New System.Drawing.Size(572, 311)
        Me.tabPhone.TabIndex = 2
        Me.tabPhone.Text = "Phone# Validation"
        Me.tabPhone.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label15, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.optPhone7, 2, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.Label16, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.optPhone6, 2, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhoneInfo0, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.optPhone5, 2, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.optPhone4, 2, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.optPhone0, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.optPhone3, 2, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhoneInfo1, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.optPhone2, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhoneInfo2, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.optPhone1, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhoneInfo3, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhoneInfo4, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhonePrice7, 1, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhonePrice6, 1, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhoneInfo5, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhonePrice5, 1, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhoneInfo6, 0, 7)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhonePrice4, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhoneInfo7, 0, 8)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhonePrice3, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhonePrice1, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhonePrice2, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.lblPhonePrice0, 1, 1)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(18, 8)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 9
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(537, 294)
        Me.TableLayoutPanel3.TabIndex = 45
        '
        'Label15
        '
        Me.Label15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(244, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(233, 31)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "Price (Cdn && US)"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optPhone7
        '
        Me.optPhone7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optPhone7.BackColor = System.Drawing.Color.White
        Me.optPhone7.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPhone7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPhone7.Location = New System.Drawing.Point(484, 261)
        Me.optPhone7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPhone7.Name = "optPhone7"
        Me.optPhone7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPhone7.Size = New System.Drawing.Size(49, 28)
        Me.optPhone7.TabIndex = 8
        Me.optPhone7.TabStop = True
        Me.optPhone7.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(4, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(233, 31)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "Number of  Transactions"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optPhone6
        '
        Me.optPhone6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optPhone6.BackColor = System.Drawing.Color.White
        Me.optPhone6.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPhone6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPhone6.Location = New System.Drawing.Point(484, 229)
        Me.optPhone6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPhone6.Name = "optPhone6"
        Me.optPhone6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPhone6.Size = New System.Drawing.Size(49, 23)
        Me.optPhone6.TabIndex = 7
        Me.optPhone6.TabStop = True
        Me.optPhone6.UseVisualStyleBackColor = False
        '
        'lblPhoneInfo0
        '
        Me.lblPhoneInfo0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhoneInfo0.BackColor = System.Drawing.Color.White
        Me.lblPhoneInfo0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhoneInfo0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneInfo0.Location = New System.Drawing.Point(4, 33)
        Me.lblPhoneInfo0.Name = "lblPhoneInfo0"
        Me.lblPhoneInfo0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhoneInfo0.Size = New System.Drawing.Size(233, 31)
        Me.lblPhoneInfo0.TabIndex = 25
        Me.lblPhoneInfo0.Text = "500"
        Me.lblPhoneInfo0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optPhone5
        '
        Me.optPhone5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optPhone5.BackColor = System.Drawing.Color.White
        Me.optPhone5.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPhone5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPhone5.Location = New System.Drawing.Point(484, 197)
        Me.optPhone5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPhone5.Name = "optPhone5"
        Me.optPhone5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPhone5.Size = New System.Drawing.Size(49, 23)
        Me.optPhone5.TabIndex = 6
        Me.optPhone5.TabStop = True
        Me.optPhone5.UseVisualStyleBackColor = False
        '
        'optPhone4
        '
        Me.optPhone4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optPhone4.BackColor = System.Drawing.Color.White
        Me.optPhone4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPhone4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPhone4.Location = New System.Drawing.Point(484, 165)
        Me.optPhone4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPhone4.Name = "optPhone4"
        Me.optPhone4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPhone4.Size = New System.Drawing.Size(49, 23)
        Me.optPhone4.TabIndex = 5
        Me.optPhone4.TabStop = True
        Me.optPhone4.UseVisualStyleBackColor = False
        '
        'optPhone0
        '
        Me.optPhone0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optPhone0.BackColor = System.Drawing.Color.White
        Me.optPhone0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPhone0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPhone0.Location = New System.Drawing.Point(484, 37)
        Me.optPhone0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPhone0.Name = "optPhone0"
        Me.optPhone0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPhone0.Size = New System.Drawing.Size(49, 23)
        Me.optPhone0.TabIndex = 1
        Me.optPhone0.TabStop = True
        Me.optPhone0.UseVisualStyleBackColor = False
        '
        'optPhone3
        '
        Me.optPhone3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optPhone3.BackColor = System.Drawing.Color.White
        Me.optPhone3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPhone3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPhone3.Location = New System.Drawing.Point(484, 133)
        Me.optPhone3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPhone3.Name = "optPhone3"
        Me.optPhone3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPhone3.Size = New System.Drawing.Size(49, 23)
        Me.optPhone3.TabIndex = 4
        Me.optPhone3.TabStop = True
        Me.optPhone3.UseVisualStyleBackColor = False
        '
        'lblPhoneInfo1
        '
        Me.lblPhoneInfo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhoneInfo1.BackColor = System.Drawing.Color.White
        Me.lblPhoneInfo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhoneInfo1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneInfo1.Location = New System.Drawing.Point(4, 65)
        Me.lblPhoneInfo1.Name = "lblPhoneInfo1"
        Me.lblPhoneInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhoneInfo1.Size = New System.Drawing.Size(233, 31)
        Me.lblPhoneInfo1.TabIndex = 27
        Me.lblPhoneInfo1.Text = "1,000"
        Me.lblPhoneInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optPhone2
        '
        Me.optPhone2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optPhone2.BackColor = System.Drawing.Color.White
        Me.optPhone2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPhone2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPhone2.Location = New System.Drawing.Point(484, 101)
        Me.optPhone2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPhone2.Name = "optPhone2"
        Me.optPhone2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPhone2.Size = New System.Drawing.Size(49, 23)
        Me.optPhone2.TabIndex = 3
        Me.optPhone2.TabStop = True
        Me.optPhone2.UseVisualStyleBackColor = False
        '
        'lblPhoneInfo2
        '
        Me.lblPhoneInfo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhoneInfo2.BackColor = System.Drawing.Color.White
        Me.lblPhoneInfo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhoneInfo2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneInfo2.Location = New System.Drawing.Point(4, 97)
        Me.lblPhoneInfo2.Name = "lblPhoneInfo2"
        Me.lblPhoneInfo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhoneInfo2.Size = New System.Drawing.Size(233, 31)
        Me.lblPhoneInfo2.TabIndex = 29
        Me.lblPhoneInfo2.Text = "2,500"
        Me.lblPhoneInfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optPhone1
        '
        Me.optPhone1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optPhone1.BackColor = System.Drawing.Color.White
        Me.optPhone1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPhone1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPhone1.Location = New System.Drawing.Point(484, 69)
        Me.optPhone1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPhone1.Name = "optPhone1"
        Me.optPhone1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPhone1.Size = New System.Drawing.Size(49, 23)
        Me.optPhone1.TabIndex = 2
        Me.optPhone1.TabStop = True
        Me.optPhone1.UseVisualStyleBackColor = False
        '
        'lblPhoneInfo3
        '
        Me.lblPhoneInfo3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhoneInfo3.BackColor = System.Drawing.Color.White
        Me.lblPhoneInfo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhoneInfo3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneInfo3.Location = New System.Drawing.Point(4, 129)
        Me.lblPhoneInfo3.Name = "lblPhoneInfo3"
        Me.lblPhoneInfo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhoneInfo3.Size = New System.Drawing.Size(233, 31)
        Me.lblPhoneInfo3.TabIndex = 31
        Me.lblPhoneInfo3.Text = "5,000"
        Me.lblPhoneInfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhoneInfo4
        '
        Me.lblPhoneInfo4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhoneInfo4.BackColor = System.Drawing.Color.White
        Me.lblPhoneInfo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhoneInfo4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneInfo4.Location = New System.Drawing.Point(4, 161)
        Me.lblPhoneInfo4.Name = "lblPhoneInfo4"
        Me.lblPhoneInfo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhoneInfo4.Size = New System.Drawing.Size(233, 31)
        Me.lblPhoneInfo4.TabIndex = 33
        Me.lblPhoneInfo4.Text = "10,000"
        Me.lblPhoneInfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhonePrice7
        '
        Me.lblPhonePrice7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhonePrice7.BackColor = System.Drawing.Color.White
        Me.lblPhonePrice7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhonePrice7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhonePrice7.Location = New System.Drawing.Point(244, 257)
        Me.lblPhonePrice7.Name = "lblPhonePrice7"
        Me.lblPhonePrice7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhonePrice7.Size = New System.Drawing.Size(233, 36)
        Me.lblPhonePrice7.TabIndex = 40
        Me.lblPhonePrice7.Text = "$2,500.00"
        Me.lblPhonePrice7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhonePrice6
        '
        Me.lblPhonePrice6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhonePrice6.BackColor = System.Drawing.Color.White
        Me.lblPhonePrice6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhonePrice6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhonePrice6.Location = New System.Drawing.Point(244, 225)
        Me.lblPhonePrice6.Name = "lblPhonePrice6"
        Me.lblPhonePrice6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhonePrice6.Size = New System.Drawing.Size(233, 31)
        Me.lblPhonePrice6.TabIndex = 38
        Me.lblPhonePrice6.Text = "$1,300.00"
        Me.lblPhonePrice6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhoneInfo5
        '
        Me.lblPhoneInfo5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhoneInfo5.BackColor = System.Drawing.Color.White
        Me.lblPhoneInfo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhoneInfo5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneInfo5.Location = New System.Drawing.Point(4, 193)
        Me.lblPhoneInfo5.Name = "lblPhoneInfo5"
        Me.lblPhoneInfo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhoneInfo5.Size = New System.Drawing.Size(233, 31)
        Me.lblPhoneInfo5.TabIndex = 35
        Me.lblPhoneInfo5.Text = "25,000"
        Me.lblPhoneInfo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhonePrice5
        '
        Me.lblPhonePrice5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhonePrice5.BackColor = System.Drawing.Color.White
        Me.lblPhonePrice5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhonePrice5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhonePrice5.Location = New System.Drawing.Point(244, 193)
        Me.lblPhonePrice5.Name = "lblPhonePrice5"
        Me.lblPhonePrice5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhonePrice5.Size = New System.Drawing.Size(233, 31)
        Me.lblPhonePrice5.TabIndex = 36
        Me.lblPhonePrice5.Text = "$675.00"
        Me.lblPhonePrice5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhoneInfo6
        '
        Me.lblPhoneInfo6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhoneInfo6.BackColor = System.Drawing.Color.White
        Me.lblPhoneInfo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhoneInfo6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneInfo6.Location = New System.Drawing.Point(4, 225)
        Me.lblPhoneInfo6.Name = "lblPhoneInfo6"
        Me.lblPhoneInfo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhoneInfo6.Size = New System.Drawing.Size(233, 31)
        Me.lblPhoneInfo6.TabIndex = 37
        Me.lblPhoneInfo6.Text = "50,000"
        Me.lblPhoneInfo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhonePrice4
        '
        Me.lblPhonePrice4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhonePrice4.BackColor = System.Drawing.Color.White
        Me.lblPhonePrice4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhonePrice4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhonePrice4.Location = New System.Drawing.Point(244, 161)
        Me.lblPhonePrice4.Name = "lblPhonePrice4"
        Me.lblPhonePrice4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhonePrice4.Size = New System.Drawing.Size(233, 31)
        Me.lblPhonePrice4.TabIndex = 34
        Me.lblPhonePrice4.Text = "$280.00"
        Me.lblPhonePrice4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhoneInfo7
        '
        Me.lblPhoneInfo7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhoneInfo7.BackColor = System.Drawing.Color.White
        Me.lblPhoneInfo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhoneInfo7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneInfo7.Location = New System.Drawing.Point(4, 257)
        Me.lblPhoneInfo7.Name = "lblPhoneInfo7"
        Me.lblPhoneInfo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhoneInfo7.Size = New System.Drawing.Size(233, 36)
        Me.lblPhoneInfo7.TabIndex = 39
        Me.lblPhoneInfo7.Text = "100,000"
        Me.lblPhoneInfo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhonePrice3
        '
        Me.lblPhonePrice3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhonePrice3.BackColor = System.Drawing.Color.White
        Me.lblPhonePrice3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhonePrice3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhonePrice3.Location = New System.Drawing.Point(244, 129)
        Me.lblPhonePrice3.Name = "lblPhonePrice3"
        Me.lblPhonePrice3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhonePrice3.Size = New System.Drawing.Size(233, 31)
        Me.lblPhonePrice3.TabIndex = 32
        Me.lblPhonePrice3.Text = "$145.50"
        Me.lblPhonePrice3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhonePrice1
        '
        Me.lblPhonePrice1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhonePrice1.BackColor = System.Drawing.Color.White
        Me.lblPhonePrice1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhonePrice1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhonePrice1.Location = New System.Drawing.Point(244, 65)
        Me.lblPhonePrice1.Name = "lblPhonePrice1"
        Me.lblPhonePrice1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhonePrice1.Size = New System.Drawing.Size(233, 31)
        Me.lblPhonePrice1.TabIndex = 28
        Me.lblPhonePrice1.Text = "$35.00"
        Me.lblPhonePrice1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhonePrice2
        '
        Me.lblPhonePrice2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhonePrice2.BackColor = System.Drawing.Color.White
        Me.lblPhonePrice2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhonePrice2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhonePrice2.Location = New System.Drawing.Point(244, 97)
        Me.lblPhonePrice2.Name = "lblPhonePrice2"
        Me.lblPhonePrice2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhonePrice2.Size = New System.Drawing.Size(233, 31)
        Me.lblPhonePrice2.TabIndex = 30
        Me.lblPhonePrice2.Text = "$75.00"
        Me.lblPhonePrice2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPhonePrice0
        '
        Me.lblPhonePrice0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblPhonePrice0.BackColor = System.Drawing.Color.White
        Me.lblPhonePrice0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhonePrice0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhonePrice0.Location = New System.Drawing.Point(244, 33)
        Me.lblPhonePrice0.Name = "lblPhonePrice0"
        Me.lblPhonePrice0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhonePrice0.Size = New System.Drawing.Size(233, 31)
        Me.lblPhonePrice0.TabIndex = 26
        Me.lblPhonePrice0.Text = "$18.00"
        Me.lblPhonePrice0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabIntCorrection
        '
        Me.tabIntCorrection.Controls.Add(Me.TableLayoutPanel4)
        Me.tabIntCorrection.Location = New System.Drawing.Point(4, 25)
        Me.tabIntCorrection.Name = "tabIntCorrection"
        Me.tabIntCorrection.Size = New System.Drawing.Size(572, 311)
        Me.tabIntCorrection.TabIndex = 3
        Me.tabIntCorrection.Text = "International Correction"
        Me.tabIntCorrection.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label33, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.optIntCorr7, 2, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.Label34, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.optIntCorr6, 2, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrInfo0, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.optIntCorr5, 2, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.optIntCorr4, 2, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.optIntCorr0, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.optIntCorr3, 2, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrInfo1, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.optIntCorr2, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrInfo2, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.optIntCorr1, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrInfo3, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrInfo4, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrPrice7, 1, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrPrice6, 1, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrInfo5, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrPrice5, 1, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrInfo6, 0, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrPrice4, 1, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrInfo7, 0, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrPrice3, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrPrice1, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrPrice2, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblIntCorrPrice0, 1, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(18, 8)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 9
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(537, 294)
        Me.TableLayoutPanel4.TabIndex = 45
        '
        'Label33
        '
        Me.Label33.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label33.BackColor = System.Drawing.Color.White
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(244, 1)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(233, 31)
        Me.Label33.TabIndex = 24
        Me.Label33.Text = "Price (Cdn && US)"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optIntCorr7
        '
        Me.optIntCorr7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optIntCorr7.BackColor = System.Drawing.Color.White
        Me.optIntCorr7.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntCorr7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntCorr7.Location = New System.Drawing.Point(484, 261)
        Me.optIntCorr7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIntCorr7.Name = "optIntCorr7"
        Me.optIntCorr7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntCorr7.Size = New System.Drawing.Size(49, 28)
        Me.optIntCorr7.TabIndex = 8
        Me.optIntCorr7.TabStop = True
        Me.optIntCorr7.UseVisualStyleBackColor = False
        '
        'Label34
        '
        Me.Label34.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label34.BackColor = System.Drawing.Color.White
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(4, 1)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(233, 31)
        Me.Label34.TabIndex = 23
        Me.Label34.Text = "Number of  Transactions"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optIntCorr6
        '
        Me.optIntCorr6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optIntCorr6.BackColor = System.Drawing.Color.White
        Me.optIntCorr6.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntCorr6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntCorr6.Location = New System.Drawing.Point(484, 229)
        Me.optIntCorr6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIntCorr6.Name = "optIntCorr6"
        Me.optIntCorr6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntCorr6.Size = New System.Drawing.Size(49, 23)
        Me.optIntCorr6.TabIndex = 7
        Me.optIntCorr6.TabStop = True
        Me.optIntCorr6.UseVisualStyleBackColor = False
        '
        'lblIntCorrInfo0
        '
        Me.lblIntCorrInfo0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrInfo0.BackColor = System.Drawing.Color.White
        Me.lblIntCorrInfo0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrInfo0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrInfo0.Location = New System.Drawing.Point(4, 33)
        Me.lblIntCorrInfo0.Name = "lblIntCorrInfo0"
        Me.lblIntCorrInfo0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrInfo0.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrInfo0.TabIndex = 25
        Me.lblIntCorrInfo0.Text = "500"
        Me.lblIntCorrInfo0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optIntCorr5
        '
        Me.optIntCorr5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optIntCorr5.BackColor = System.Drawing.Color.White
        Me.optIntCorr5.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntCorr5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntCorr5.Location = New System.Drawing.Point(484, 197)
        Me.optIntCorr5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIntCorr5.Name = "optIntCorr5"
        Me.optIntCorr5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntCorr5.Size = New System.Drawing.Size(49, 23)
        Me.optIntCorr5.TabIndex = 6
        Me.optIntCorr5.TabStop = True
        Me.optIntCorr5.UseVisualStyleBackColor = False
        '
        'optIntCorr4
        '
        Me.optIntCorr4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optIntCorr4.BackColor = System.Drawing.Color.White
        Me.optIntCorr4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntCorr4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntCorr4.Location = New System.Drawing.Point(484, 165)
        Me.optIntCorr4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIntCorr4.Name = "optIntCorr4"
        Me.optIntCorr4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntCorr4.Size = New System.Drawing.Size(49, 23)
        Me.optIntCorr4.TabIndex = 5
        Me.optIntCorr4.TabStop = True
        Me.optIntCorr4.UseVisualStyleBackColor = False
        '
        'optIntCorr0
        '
        Me.optIntCorr0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optIntCorr0.BackColor = System.Drawing.Color.White
        Me.optIntCorr0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntCorr0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntCorr0.Location = New System.Drawing.Point(484, 37)
        Me.optIntCorr0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIntCorr0.Name = "optIntCorr0"
        Me.optIntCorr0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntCorr0.Size = New System.Drawing.Size(49, 23)
        Me.optIntCorr0.TabIndex = 1
        Me.optIntCorr0.TabStop = True
        Me.optIntCorr0.UseVisualStyleBackColor = False
        '
        'optIntCorr3
        '
        Me.optIntCorr3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optIntCorr3.BackColor = System.Drawing.Color.White
        Me.optIntCorr3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntCorr3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntCorr3.Location = New System.Drawing.Point(484, 133)
        Me.optIntCorr3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIntCorr3.Name = "optIntCorr3"
        Me.optIntCorr3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntCorr3.Size = New System.Drawing.Size(49, 23)
        Me.optIntCorr3.TabIndex = 4
        Me.optIntCorr3.TabStop = True
        Me.optIntCorr3.UseVisualStyleBackColor = False
        '
        'lblIntCorrInfo1
        '
        Me.lblIntCorrInfo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrInfo1.BackColor = System.Drawing.Color.White
        Me.lblIntCorrInfo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrInfo1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrInfo1.Location = New System.Drawing.Point(4, 65)
        Me.lblIntCorrInfo1.Name = "lblIntCorrInfo1"
        Me.lblIntCorrInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrInfo1.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrInfo1.TabIndex = 27
        Me.lblIntCorrInfo1.Text = "1,000"
        Me.lblIntCorrInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optIntCorr2
        '
        Me.optIntCorr2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optIntCorr2.BackColor = System.Drawing.Color.White
        Me.optIntCorr2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntCorr2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntCorr2.Location = New System.Drawing.Point(484, 101)
        Me.optIntCorr2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIntCorr2.Name = "optIntCorr2"
        Me.optIntCorr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntCorr2.Size = New System.Drawing.Size(49, 23)
        Me.optIntCorr2.TabIndex = 3
        Me.optIntCorr2.TabStop = True
        Me.optIntCorr2.UseVisualStyleBackColor = False
        '
        'lblIntCorrInfo2
        '
        Me.lblIntCorrInfo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrInfo2.BackColor = System.Drawing.Color.White
        Me.lblIntCorrInfo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrInfo2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrInfo2.Location = New System.Drawing.Point(4, 97)
        Me.lblIntCorrInfo2.Name = "lblIntCorrInfo2"
        Me.lblIntCorrInfo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrInfo2.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrInfo2.TabIndex = 29
        Me.lblIntCorrInfo2.Text = "2,500"
        Me.lblIntCorrInfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optIntCorr1
        '
        Me.optIntCorr1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.optIntCorr1.BackColor = System.Drawing.Color.White
        Me.optIntCorr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIntCorr1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntCorr1.Location = New System.Drawing.Point(484, 69)
        Me.optIntCorr1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIntCorr1.Name = "optIntCorr1"
        Me.optIntCorr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIntCorr1.Size = New System.Drawing.Size(49, 23)
        Me.optIntCorr1.TabIndex = 2
        Me.optIntCorr1.TabStop = True
        Me.optIntCorr1.UseVisualStyleBackColor = False
        '
        'lblIntCorrInfo3
        '
        Me.lblIntCorrInfo3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrInfo3.BackColor = System.Drawing.Color.White
        Me.lblIntCorrInfo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrInfo3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrInfo3.Location = New System.Drawing.Point(4, 129)
        Me.lblIntCorrInfo3.Name = "lblIntCorrInfo3"
        Me.lblIntCorrInfo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrInfo3.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrInfo3.TabIndex = 31
        Me.lblIntCorrInfo3.Text = "5,000"
        Me.lblIntCorrInfo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrInfo4
        '
        Me.lblIntCorrInfo4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrInfo4.BackColor = System.Drawing.Color.White
        Me.lblIntCorrInfo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrInfo4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrInfo4.Location = New System.Drawing.Point(4, 161)
        Me.lblIntCorrInfo4.Name = "lblIntCorrInfo4"
        Me.lblIntCorrInfo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrInfo4.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrInfo4.TabIndex = 33
        Me.lblIntCorrInfo4.Text = "10,000"
        Me.lblIntCorrInfo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrPrice7
        '
        Me.lblIntCorrPrice7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrPrice7.BackColor = System.Drawing.Color.White
        Me.lblIntCorrPrice7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrPrice7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrPrice7.Location = New System.Drawing.Point(244, 257)
        Me.lblIntCorrPrice7.Name = "lblIntCorrPrice7"
        Me.lblIntCorrPrice7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrPrice7.Size = New System.Drawing.Size(233, 36)
        Me.lblIntCorrPrice7.TabIndex = 40
        Me.lblIntCorrPrice7.Text = "$3,500.00"
        Me.lblIntCorrPrice7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrPrice6
        '
        Me.lblIntCorrPrice6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrPrice6.BackColor = System.Drawing.Color.White
        Me.lblIntCorrPrice6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrPrice6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrPrice6.Location = New System.Drawing.Point(244, 225)
        Me.lblIntCorrPrice6.Name = "lblIntCorrPrice6"
        Me.lblIntCorrPrice6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrPrice6.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrPrice6.TabIndex = 38
        Me.lblIntCorrPrice6.Text = "$1,850.00"
        Me.lblIntCorrPrice6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrInfo5
        '
        Me.lblIntCorrInfo5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrInfo5.BackColor = System.Drawing.Color.White
        Me.lblIntCorrInfo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrInfo5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrInfo5.Location = New System.Drawing.Point(4, 193)
        Me.lblIntCorrInfo5.Name = "lblIntCorrInfo5"
        Me.lblIntCorrInfo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrInfo5.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrInfo5.TabIndex = 35
        Me.lblIntCorrInfo5.Text = "25,000"
        Me.lblIntCorrInfo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrPrice5
        '
        Me.lblIntCorrPrice5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrPrice5.BackColor = System.Drawing.Color.White
        Me.lblIntCorrPrice5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrPrice5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrPrice5.Location = New System.Drawing.Point(244, 193)
        Me.lblIntCorrPrice5.Name = "lblIntCorrPrice5"
        Me.lblIntCorrPrice5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrPrice5.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrPrice5.TabIndex = 36
        Me.lblIntCorrPrice5.Text = "$1,000.00"
        Me.lblIntCorrPrice5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrInfo6
        '
        Me.lblIntCorrInfo6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrInfo6.BackColor = System.Drawing.Color.White
        Me.lblIntCorrInfo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrInfo6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrInfo6.Location = New System.Drawing.Point(4, 225)
        Me.lblIntCorrInfo6.Name = "lblIntCorrInfo6"
        Me.lblIntCorrInfo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrInfo6.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrInfo6.TabIndex = 37
        Me.lblIntCorrInfo6.Text = "50,000"
        Me.lblIntCorrInfo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrPrice4
        '
        Me.lblIntCorrPrice4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrPrice4.BackColor = System.Drawing.Color.White
        Me.lblIntCorrPrice4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrPrice4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrPrice4.Location = New System.Drawing.Point(244, 161)
        Me.lblIntCorrPrice4.Name = "lblIntCorrPrice4"
        Me.lblIntCorrPrice4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrPrice4.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrPrice4.TabIndex = 34
        Me.lblIntCorrPrice4.Text = "$400.00"
        Me.lblIntCorrPrice4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrInfo7
        '
        Me.lblIntCorrInfo7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrInfo7.BackColor = System.Drawing.Color.White
        Me.lblIntCorrInfo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrInfo7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrInfo7.Location = New System.Drawing.Point(4, 257)
        Me.lblIntCorrInfo7.Name = "lblIntCorrInfo7"
        Me.lblIntCorrInfo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrInfo7.Size = New System.Drawing.Size(233, 36)
        Me.lblIntCorrInfo7.TabIndex = 39
        Me.lblIntCorrInfo7.Text = "100,000"
        Me.lblIntCorrInfo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrPrice3
        '
        Me.lblIntCorrPrice3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrPrice3.BackColor = System.Drawing.Color.White
        Me.lblIntCorrPrice3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrPrice3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrPrice3.Location = New System.Drawing.Point(244, 129)
        Me.lblIntCorrPrice3.Name = "lblIntCorrPrice3"
        Me.lblIntCorrPrice3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrPrice3.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrPrice3.TabIndex = 32
        Me.lblIntCorrPrice3.Text = "$215.50"
        Me.lblIntCorrPrice3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrPrice1
        '
        Me.lblIntCorrPrice1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrPrice1.BackColor = System.Drawing.Color.White
        Me.lblIntCorrPrice1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrPrice1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrPrice1.Location = New System.Drawing.Point(244, 65)
        Me.lblIntCorrPrice1.Name = "lblIntCorrPrice1"
        Me.lblIntCorrPrice1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrPrice1.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrPrice1.TabIndex = 28
        Me.lblIntCorrPrice1.Text = "$47.00"
        Me.lblIntCorrPrice1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrPrice2
        '
        Me.lblIntCorrPrice2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrPrice2.BackColor = System.Drawing.Color.White
        Me.lblIntCorrPrice2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrPrice2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrPrice2.Location = New System.Drawing.Point(244, 97)
        Me.lblIntCorrPrice2.Name = "lblIntCorrPrice2"
        Me.lblIntCorrPrice2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrPrice2.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrPrice2.TabIndex = 30
        Me.lblIntCorrPrice2.Text = "$110.00"
        Me.lblIntCorrPrice2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntCorrPrice0
        '
        Me.lblIntCorrPrice0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblIntCorrPrice0.BackColor = System.Drawing.Color.White
        Me.lblIntCorrPrice0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntCorrPrice0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblIntCorrPrice0.Location = New System.Drawing.Point(244, 33)
        Me.lblIntCorrPrice0.Name = "lblIntCorrPrice0"
        Me.lblIntCorrPrice0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntCorrPrice0.Size = New System.Drawing.Size(233, 31)
        Me.lblIntCorrPrice0.TabIndex = 26
        Me.lblIntCorrPrice0.Text = "$25.00"
        Me.lblIntCorrPrice0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FormSelfOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(598, 656)
        Me.Controls.Add(Me.tabOrderForms)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.cmdSubmit)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.frmPaymentInfo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelfOrder"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Self Order Form"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.frmPaymentInfo.ResumeLayout(False)
        Me.frmPaymentInfo.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tabOrderForms.ResumeLayout(False)
        Me.tabNCOA.ResumeLayout(False)
        Me.tabEmail.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.tabPhone.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.tabIntCorrection.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
