<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCustomerIDs2
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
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
    Public WithEvents cmdDone As System.Windows.Forms.Button
	Public WithEvents lstPermitNumbers As System.Windows.Forms.ListBox
	Public WithEvents cmdAddPermitNumber As System.Windows.Forms.Button
	Public WithEvents cmdRemovePermitNumber As System.Windows.Forms.Button
	Public WithEvents cmdBCG As System.Windows.Forms.Button
	Public WithEvents txtUSPSCRID As System.Windows.Forms.TextBox
	Public WithEvents cmdRemoveMid As System.Windows.Forms.Button
	Public WithEvents cmdAddMid As System.Windows.Forms.Button
	Public WithEvents txtUSPSMailerID As System.Windows.Forms.TextBox
	Public WithEvents lstUSPSMailerIDList As System.Windows.Forms.ListBox
	Public WithEvents cmdRemovePAF As System.Windows.Forms.Button
	Public WithEvents cmdAddPAF As System.Windows.Forms.Button
	Public WithEvents txtUSPSPAF As System.Windows.Forms.TextBox
	Public WithEvents lstUSPSPAFList As System.Windows.Forms.ListBox
	Public WithEvents txtUSPSPermitNumber As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtTermsOfUseID As System.Windows.Forms.TextBox
	Public WithEvents txtCPCContractNumber As System.Windows.Forms.TextBox
	Public WithEvents txtCPCAccountNumber As System.Windows.Forms.TextBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdDone = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdCreatePAF = New System.Windows.Forms.Button()
        Me.txtPermitZip = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lstPermitNumbers = New System.Windows.Forms.ListBox()
        Me.cmdAddPermitNumber = New System.Windows.Forms.Button()
        Me.cmdRemovePermitNumber = New System.Windows.Forms.Button()
        Me.txtUSPSCRID = New System.Windows.Forms.TextBox()
        Me.cmdRemoveMid = New System.Windows.Forms.Button()
        Me.cmdAddMid = New System.Windows.Forms.Button()
        Me.txtUSPSMailerID = New System.Windows.Forms.TextBox()
        Me.lstUSPSMailerIDList = New System.Windows.Forms.ListBox()
        Me.cmdRemovePAF = New System.Windows.Forms.Button()
        Me.cmdAddPAF = New System.Windows.Forms.Button()
        Me.txtUSPSPAF = New System.Windows.Forms.TextBox()
        Me.lstUSPSPAFList = New System.Windows.Forms.ListBox()
        Me.txtUSPSPermitNumber = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdBCG = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtTermsOfUseIDExpiry = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTermsOfUseID = New System.Windows.Forms.TextBox()
        Me.txtCPCContractNumber = New System.Windows.Forms.TextBox()
        Me.txtCPCAccountNumber = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdDone
        '
        Me.cmdDone.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDone.ForeColor = System.Drawing.Color.White
        Me.cmdDone.Location = New System.Drawing.Point(316, 433)
        Me.cmdDone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDone.Size = New System.Drawing.Size(95, 31)
        Me.cmdDone.TabIndex = 12
        Me.cmdDone.Text = "Done"
        Me.cmdDone.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.cmdCreatePAF)
        Me.Frame2.Controls.Add(Me.txtPermitZip)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Controls.Add(Me.lstPermitNumbers)
        Me.Frame2.Controls.Add(Me.cmdAddPermitNumber)
        Me.Frame2.Controls.Add(Me.cmdRemovePermitNumber)
        Me.Frame2.Controls.Add(Me.txtUSPSCRID)
        Me.Frame2.Controls.Add(Me.cmdRemoveMid)
        Me.Frame2.Controls.Add(Me.cmdAddMid)
        Me.Frame2.Controls.Add(Me.txtUSPSMailerID)
        Me.Frame2.Controls.Add(Me.lstUSPSMailerIDList)
        Me.Frame2.Controls.Add(Me.cmdRemovePAF)
        Me.Frame2.Controls.Add(Me.cmdAddPAF)
        Me.Frame2.Controls.Add(Me.txtUSPSPAF)
        Me.Frame2.Controls.Add(Me.lstUSPSPAFList)
        Me.Frame2.Controls.Add(Me.txtUSPSPermitNumber)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 138)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(505, 287)
        Me.Frame2.TabIndex = 14
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "United States Postal Service"
        '
        'cmdCreatePAF
        '
        Me.cmdCreatePAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCreatePAF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreatePAF.ForeColor = System.Drawing.Color.White
        Me.cmdCreatePAF.Location = New System.Drawing.Point(190, 226)
        Me.cmdCreatePAF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCreatePAF.Name = "cmdCreatePAF"
        Me.cmdCreatePAF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreatePAF.Size = New System.Drawing.Size(66, 31)
        Me.cmdCreatePAF.TabIndex = 30
        Me.cmdCreatePAF.Text = "Create"
        Me.cmdCreatePAF.UseVisualStyleBackColor = False
        '
        'txtPermitZip
        '
        Me.txtPermitZip.AcceptsReturn = True
        Me.txtPermitZip.BackColor = System.Drawing.SystemColors.Window
        Me.txtPermitZip.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPermitZip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPermitZip.Location = New System.Drawing.Point(155, 39)
        Me.txtPermitZip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPermitZip.MaxLength = 0
        Me.txtPermitZip.Name = "txtPermitZip"
        Me.txtPermitZip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPermitZip.Size = New System.Drawing.Size(101, 23)
        Me.txtPermitZip.TabIndex = 29
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(152, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Permit Zip+4"
        '
        'lstPermitNumbers
        '
        Me.lstPermitNumbers.BackColor = System.Drawing.SystemColors.Window
        Me.lstPermitNumbers.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPermitNumbers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPermitNumbers.ItemHeight = 16
        Me.lstPermitNumbers.Location = New System.Drawing.Point(9, 69)
        Me.lstPermitNumbers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstPermitNumbers.Name = "lstPermitNumbers"
        Me.lstPermitNumbers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPermitNumbers.Size = New System.Drawing.Size(247, 52)
        Me.lstPermitNumbers.TabIndex = 27
        '
        'cmdAddPermitNumber
        '
        Me.cmdAddPermitNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddPermitNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddPermitNumber.ForeColor = System.Drawing.Color.White
        Me.cmdAddPermitNumber.Location = New System.Drawing.Point(262, 39)
        Me.cmdAddPermitNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddPermitNumber.Name = "cmdAddPermitNumber"
        Me.cmdAddPermitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddPermitNumber.Size = New System.Drawing.Size(66, 31)
        Me.cmdAddPermitNumber.TabIndex = 26
        Me.cmdAddPermitNumber.Text = "Add"
        Me.cmdAddPermitNumber.UseVisualStyleBackColor = False
        '
        'cmdRemovePermitNumber
        '
        Me.cmdRemovePermitNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemovePermitNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemovePermitNumber.ForeColor = System.Drawing.Color.White
        Me.cmdRemovePermitNumber.Location = New System.Drawing.Point(262, 78)
        Me.cmdRemovePermitNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemovePermitNumber.Name = "cmdRemovePermitNumber"
        Me.cmdRemovePermitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemovePermitNumber.Size = New System.Drawing.Size(66, 31)
        Me.cmdRemovePermitNumber.TabIndex = 25
        Me.cmdRemovePermitNumber.Text = "Remove"
        Me.cmdRemovePermitNumber.UseVisualStyleBackColor = False
        '
        'txtUSPSCRID
        '
        Me.txtUSPSCRID.AcceptsReturn = True
        Me.txtUSPSCRID.BackColor = System.Drawing.SystemColors.Window
        Me.txtUSPSCRID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUSPSCRID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUSPSCRID.Location = New System.Drawing.Point(345, 148)
        Me.txtUSPSCRID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUSPSCRID.MaxLength = 0
        Me.txtUSPSCRID.Name = "txtUSPSCRID"
        Me.txtUSPSCRID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSPSCRID.Size = New System.Drawing.Size(75, 23)
        Me.txtUSPSCRID.TabIndex = 9
        '
        'cmdRemoveMid
        '
        Me.cmdRemoveMid.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemoveMid.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveMid.ForeColor = System.Drawing.Color.White
        Me.cmdRemoveMid.Location = New System.Drawing.Point(429, 187)
        Me.cmdRemoveMid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemoveMid.Name = "cmdRemoveMid"
        Me.cmdRemoveMid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemoveMid.Size = New System.Drawing.Size(66, 31)
        Me.cmdRemoveMid.TabIndex = 11
        Me.cmdRemoveMid.Text = "Remove"
        Me.cmdRemoveMid.UseVisualStyleBackColor = False
        '
        'cmdAddMid
        '
        Me.cmdAddMid.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddMid.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddMid.ForeColor = System.Drawing.Color.White
        Me.cmdAddMid.Location = New System.Drawing.Point(429, 148)
        Me.cmdAddMid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddMid.Name = "cmdAddMid"
        Me.cmdAddMid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddMid.Size = New System.Drawing.Size(66, 31)
        Me.cmdAddMid.TabIndex = 10
        Me.cmdAddMid.Text = "Add"
        Me.cmdAddMid.UseVisualStyleBackColor = False
        '
        'txtUSPSMailerID
        '
        Me.txtUSPSMailerID.AcceptsReturn = True
        Me.txtUSPSMailerID.BackColor = System.Drawing.SystemColors.Window
        Me.txtUSPSMailerID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUSPSMailerID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUSPSMailerID.Location = New System.Drawing.Point(261, 148)
        Me.txtUSPSMailerID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUSPSMailerID.MaxLength = 0
        Me.txtUSPSMailerID.Name = "txtUSPSMailerID"
        Me.txtUSPSMailerID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSPSMailerID.Size = New System.Drawing.Size(75, 23)
        Me.txtUSPSMailerID.TabIndex = 8
        '
        'lstUSPSMailerIDList
        '
        Me.lstUSPSMailerIDList.BackColor = System.Drawing.SystemColors.Window
        Me.lstUSPSMailerIDList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstUSPSMailerIDList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstUSPSMailerIDList.ItemHeight = 16
        Me.lstUSPSMailerIDList.Location = New System.Drawing.Point(261, 177)
        Me.lstUSPSMailerIDList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstUSPSMailerIDList.Name = "lstUSPSMailerIDList"
        Me.lstUSPSMailerIDList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstUSPSMailerIDList.Size = New System.Drawing.Size(159, 100)
        Me.lstUSPSMailerIDList.TabIndex = 20
        Me.lstUSPSMailerIDList.TabStop = False
        '
        'cmdRemovePAF
        '
        Me.cmdRemovePAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemovePAF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemovePAF.ForeColor = System.Drawing.Color.White
        Me.cmdRemovePAF.Location = New System.Drawing.Point(190, 187)
        Me.cmdRemovePAF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemovePAF.Name = "cmdRemovePAF"
        Me.cmdRemovePAF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemovePAF.Size = New System.Drawing.Size(66, 31)
        Me.cmdRemovePAF.TabIndex = 7
        Me.cmdRemovePAF.Text = "Remove"
        Me.cmdRemovePAF.UseVisualStyleBackColor = False
        '
        'cmdAddPAF
        '
        Me.cmdAddPAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddPAF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddPAF.ForeColor = System.Drawing.Color.White
        Me.cmdAddPAF.Location = New System.Drawing.Point(190, 148)
        Me.cmdAddPAF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddPAF.Name = "cmdAddPAF"
        Me.cmdAddPAF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddPAF.Size = New System.Drawing.Size(66, 31)
        Me.cmdAddPAF.TabIndex = 6
        Me.cmdAddPAF.Text = "Add"
        Me.cmdAddPAF.UseVisualStyleBackColor = False
        '
        'txtUSPSPAF
        '
        Me.txtUSPSPAF.AcceptsReturn = True
        Me.txtUSPSPAF.BackColor = System.Drawing.SystemColors.Window
        Me.txtUSPSPAF.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUSPSPAF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUSPSPAF.Location = New System.Drawing.Point(9, 148)
        Me.txtUSPSPAF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUSPSPAF.MaxLength = 0
        Me.txtUSPSPAF.Name = "txtUSPSPAF"
        Me.txtUSPSPAF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSPSPAF.Size = New System.Drawing.Size(172, 23)
        Me.txtUSPSPAF.TabIndex = 5
        '
        'lstUSPSPAFList
        '
        Me.lstUSPSPAFList.BackColor = System.Drawing.SystemColors.Window
        Me.lstUSPSPAFList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstUSPSPAFList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstUSPSPAFList.ItemHeight = 16
        Me.lstUSPSPAFList.Location = New System.Drawing.Point(9, 177)
        Me.lstUSPSPAFList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstUSPSPAFList.Name = "lstUSPSPAFList"
        Me.lstUSPSPAFList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstUSPSPAFList.Size = New System.Drawing.Size(172, 100)
        Me.lstUSPSPAFList.TabIndex = 19
        Me.lstUSPSPAFList.TabStop = False
        '
        'txtUSPSPermitNumber
        '
        Me.txtUSPSPermitNumber.AcceptsReturn = True
        Me.txtUSPSPermitNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtUSPSPermitNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUSPSPermitNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUSPSPermitNumber.Location = New System.Drawing.Point(9, 39)
        Me.txtUSPSPermitNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUSPSPermitNumber.MaxLength = 0
        Me.txtUSPSPermitNumber.Name = "txtUSPSPermitNumber"
        Me.txtUSPSPermitNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSPSPermitNumber.Size = New System.Drawing.Size(132, 23)
        Me.txtUSPSPermitNumber.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(345, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(48, 21)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "CRID"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(261, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(57, 21)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Mailer ID"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(9, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(113, 21)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "PAF ID"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(101, 21)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Permit Number"
        '
        'cmdBCG
        '
        Me.cmdBCG.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBCG.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBCG.ForeColor = System.Drawing.Color.White
        Me.cmdBCG.Location = New System.Drawing.Point(18, 433)
        Me.cmdBCG.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBCG.Name = "cmdBCG"
        Me.cmdBCG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBCG.Size = New System.Drawing.Size(247, 31)
        Me.cmdBCG.TabIndex = 23
        Me.cmdBCG.TabStop = False
        Me.cmdBCG.Text = "Go to Business Customer Gateway"
        Me.cmdBCG.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.txtTermsOfUseIDExpiry)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.txtTermsOfUseID)
        Me.Frame1.Controls.Add(Me.txtCPCContractNumber)
        Me.Frame1.Controls.Add(Me.txtCPCAccountNumber)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 10)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(505, 119)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Canada Post"
        '
        'txtTermsOfUseIDExpiry
        '
        Me.txtTermsOfUseIDExpiry.AcceptsReturn = True
        Me.txtTermsOfUseIDExpiry.BackColor = System.Drawing.SystemColors.Window
        Me.txtTermsOfUseIDExpiry.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTermsOfUseIDExpiry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTermsOfUseIDExpiry.Location = New System.Drawing.Point(261, 89)
        Me.txtTermsOfUseIDExpiry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTermsOfUseIDExpiry.MaxLength = 0
        Me.txtTermsOfUseIDExpiry.Name = "txtTermsOfUseIDExpiry"
        Me.txtTermsOfUseIDExpiry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTermsOfUseIDExpiry.Size = New System.Drawing.Size(234, 23)
        Me.txtTermsOfUseIDExpiry.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(261, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(141, 21)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "ID Expiry Date"
        '
        'txtTermsOfUseID
        '
        Me.txtTermsOfUseID.AcceptsReturn = True
        Me.txtTermsOfUseID.BackColor = System.Drawing.SystemColors.Window
        Me.txtTermsOfUseID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTermsOfUseID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTermsOfUseID.Location = New System.Drawing.Point(9, 89)
        Me.txtTermsOfUseID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTermsOfUseID.MaxLength = 0
        Me.txtTermsOfUseID.Name = "txtTermsOfUseID"
        Me.txtTermsOfUseID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTermsOfUseID.Size = New System.Drawing.Size(234, 23)
        Me.txtTermsOfUseID.TabIndex = 3
        '
        'txtCPCContractNumber
        '
        Me.txtCPCContractNumber.AcceptsReturn = True
        Me.txtCPCContractNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtCPCContractNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCPCContractNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCPCContractNumber.Location = New System.Drawing.Point(261, 39)
        Me.txtCPCContractNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCPCContractNumber.MaxLength = 0
        Me.txtCPCContractNumber.Name = "txtCPCContractNumber"
        Me.txtCPCContractNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCPCContractNumber.Size = New System.Drawing.Size(234, 23)
        Me.txtCPCContractNumber.TabIndex = 2
        '
        'txtCPCAccountNumber
        '
        Me.txtCPCAccountNumber.AcceptsReturn = True
        Me.txtCPCAccountNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtCPCAccountNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCPCAccountNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCPCAccountNumber.Location = New System.Drawing.Point(9, 39)
        Me.txtCPCAccountNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCPCAccountNumber.MaxLength = 0
        Me.txtCPCAccountNumber.Name = "txtCPCAccountNumber"
        Me.txtCPCAccountNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCPCAccountNumber.Size = New System.Drawing.Size(234, 23)
        Me.txtCPCAccountNumber.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(9, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(188, 21)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "NCOA Terms of use ID"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(261, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(141, 21)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Contract Number"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(234, 21)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Account Number"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(419, 433)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(95, 31)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'FormCustomerIDs2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(521, 470)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDone)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdBCG)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCustomerIDs2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customer ID Codes"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtPermitZip As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As Label
    Public WithEvents cmdCreatePAF As Button
    Public WithEvents txtTermsOfUseIDExpiry As TextBox
    Public WithEvents Label9 As Label
#End Region
End Class
