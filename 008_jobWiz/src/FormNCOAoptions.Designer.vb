<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNCOAoptions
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
	Public WithEvents chkRunCma As System.Windows.Forms.CheckBox
    Public WithEvents optMatchFirstAndLast As System.Windows.Forms.RadioButton
    Public WithEvents optMatchLastOnly As System.Windows.Forms.RadioButton
    Public WithEvents optMatchAddressOnly As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents chkPurgeCma As System.Windows.Forms.CheckBox
    Public WithEvents chkPurgeCDL As System.Windows.Forms.CheckBox
    Public WithEvents chkRunCdl As System.Windows.Forms.CheckBox
    Public WithEvents frmMoveUpdateExtra As System.Windows.Forms.GroupBox
    Public WithEvents chkApply As System.Windows.Forms.CheckBox
    Public WithEvents chkPurge As System.Windows.Forms.CheckBox
    Public WithEvents frmNCOA As System.Windows.Forms.GroupBox
    Public WithEvents cmbEndUser As System.Windows.Forms.ComboBox
    Public WithEvents chkSecure As System.Windows.Forms.CheckBox
    Public WithEvents chkReturnAll As System.Windows.Forms.CheckBox
    Public WithEvents txtJobName As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents lblInstructions As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.chkRunCma = New System.Windows.Forms.CheckBox()
        Me.chkRunCdl = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.frmMoveUpdateExtra = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.optMatchFirstAndLast = New System.Windows.Forms.RadioButton()
        Me.optMatchLastOnly = New System.Windows.Forms.RadioButton()
        Me.optMatchAddressOnly = New System.Windows.Forms.RadioButton()
        Me.chkPurgeCma = New System.Windows.Forms.CheckBox()
        Me.chkPurgeCDL = New System.Windows.Forms.CheckBox()
        Me.frmNCOA = New System.Windows.Forms.GroupBox()
        Me.chkApply = New System.Windows.Forms.CheckBox()
        Me.chkPurge = New System.Windows.Forms.CheckBox()
        Me.cmbEndUser = New System.Windows.Forms.ComboBox()
        Me.chkSecure = New System.Windows.Forms.CheckBox()
        Me.chkReturnAll = New System.Windows.Forms.CheckBox()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Frame1.SuspendLayout()
        Me.frmMoveUpdateExtra.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.frmNCOA.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkRunCma
        '
        Me.chkRunCma.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkRunCma.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRunCma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRunCma.Location = New System.Drawing.Point(12, 4)
        Me.chkRunCma.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkRunCma.Name = "chkRunCma"
        Me.chkRunCma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRunCma.Size = New System.Drawing.Size(165, 25)
        Me.chkRunCma.TabIndex = 22
        Me.chkRunCma.Text = "Run DNM"
        Me.ToolTip1.SetToolTip(Me.chkRunCma, "Do not mail list.")
        Me.chkRunCma.UseVisualStyleBackColor = False
        '
        'chkRunCdl
        '
        Me.chkRunCdl.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkRunCdl.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRunCdl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRunCdl.Location = New System.Drawing.Point(9, 20)
        Me.chkRunCdl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkRunCdl.Name = "chkRunCdl"
        Me.chkRunCdl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRunCdl.Size = New System.Drawing.Size(190, 36)
        Me.chkRunCdl.TabIndex = 15
        Me.chkRunCdl.Text = "Run Deceased"
        Me.ToolTip1.SetToolTip(Me.chkRunCdl, "Do not mail list.")
        Me.chkRunCdl.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame1.Controls.Add(Me.frmMoveUpdateExtra)
        Me.Frame1.Controls.Add(Me.frmNCOA)
        Me.Frame1.Controls.Add(Me.cmbEndUser)
        Me.Frame1.Controls.Add(Me.chkSecure)
        Me.Frame1.Controls.Add(Me.chkReturnAll)
        Me.Frame1.Controls.Add(Me.txtJobName)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 54)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(346, 448)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        '
        'frmMoveUpdateExtra
        '
        Me.frmMoveUpdateExtra.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmMoveUpdateExtra.Controls.Add(Me.Frame2)
        Me.frmMoveUpdateExtra.Controls.Add(Me.chkPurgeCDL)
        Me.frmMoveUpdateExtra.Controls.Add(Me.chkRunCdl)
        Me.frmMoveUpdateExtra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmMoveUpdateExtra.Location = New System.Drawing.Point(0, 196)
        Me.frmMoveUpdateExtra.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmMoveUpdateExtra.Name = "frmMoveUpdateExtra"
        Me.frmMoveUpdateExtra.Padding = New System.Windows.Forms.Padding(0)
        Me.frmMoveUpdateExtra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmMoveUpdateExtra.Size = New System.Drawing.Size(346, 186)
        Me.frmMoveUpdateExtra.TabIndex = 12
        Me.frmMoveUpdateExtra.TabStop = False
        Me.frmMoveUpdateExtra.Text = "Additional Move Update Services"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Frame2.Controls.Add(Me.chkRunCma)
        Me.Frame2.Controls.Add(Me.optMatchFirstAndLast)
        Me.Frame2.Controls.Add(Me.chkPurgeCma)
        Me.Frame2.Controls.Add(Me.optMatchLastOnly)
        Me.Frame2.Controls.Add(Me.optMatchAddressOnly)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 79)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(318, 95)
        Me.Frame2.TabIndex = 18
        '
        'optMatchFirstAndLast
        '
        Me.optMatchFirstAndLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optMatchFirstAndLast.Checked = True
        Me.optMatchFirstAndLast.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMatchFirstAndLast.Enabled = False
        Me.optMatchFirstAndLast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMatchFirstAndLast.Location = New System.Drawing.Point(12, 29)
        Me.optMatchFirstAndLast.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optMatchFirstAndLast.Name = "optMatchFirstAndLast"
        Me.optMatchFirstAndLast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMatchFirstAndLast.Size = New System.Drawing.Size(197, 21)
        Me.optMatchFirstAndLast.TabIndex = 21
        Me.optMatchFirstAndLast.TabStop = True
        Me.optMatchFirstAndLast.Text = "Match First And Last Name"
        Me.optMatchFirstAndLast.UseVisualStyleBackColor = False
        '
        'optMatchLastOnly
        '
        Me.optMatchLastOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optMatchLastOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMatchLastOnly.Enabled = False
        Me.optMatchLastOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMatchLastOnly.Location = New System.Drawing.Point(12, 48)
        Me.optMatchLastOnly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optMatchLastOnly.Name = "optMatchLastOnly"
        Me.optMatchLastOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMatchLastOnly.Size = New System.Drawing.Size(206, 22)
        Me.optMatchLastOnly.TabIndex = 20
        Me.optMatchLastOnly.TabStop = True
        Me.optMatchLastOnly.Text = "Match Last Name Only"
        Me.optMatchLastOnly.UseVisualStyleBackColor = False
        '
        'optMatchAddressOnly
        '
        Me.optMatchAddressOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optMatchAddressOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMatchAddressOnly.Enabled = False
        Me.optMatchAddressOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMatchAddressOnly.Location = New System.Drawing.Point(12, 68)
        Me.optMatchAddressOnly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optMatchAddressOnly.Name = "optMatchAddressOnly"
        Me.optMatchAddressOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMatchAddressOnly.Size = New System.Drawing.Size(253, 24)
        Me.optMatchAddressOnly.TabIndex = 19
        Me.optMatchAddressOnly.TabStop = True
        Me.optMatchAddressOnly.Text = "Match Address Only"
        Me.optMatchAddressOnly.UseVisualStyleBackColor = False
        '
        'chkPurgeCma
        '
        Me.chkPurgeCma.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPurgeCma.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPurgeCma.Enabled = False
        Me.chkPurgeCma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPurgeCma.Location = New System.Drawing.Point(183, 1)
        Me.chkPurgeCma.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPurgeCma.Name = "chkPurgeCma"
        Me.chkPurgeCma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPurgeCma.Size = New System.Drawing.Size(132, 28)
        Me.chkPurgeCma.TabIndex = 17
        Me.chkPurgeCma.Text = "Purge DNM"
        Me.chkPurgeCma.UseVisualStyleBackColor = False
        '
        'chkPurgeCDL
        '
        Me.chkPurgeCDL.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPurgeCDL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPurgeCDL.Enabled = False
        Me.chkPurgeCDL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPurgeCDL.Location = New System.Drawing.Point(205, 20)
        Me.chkPurgeCDL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPurgeCDL.Name = "chkPurgeCDL"
        Me.chkPurgeCDL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPurgeCDL.Size = New System.Drawing.Size(132, 36)
        Me.chkPurgeCDL.TabIndex = 16
        Me.chkPurgeCDL.Text = "Purge Deceased"
        Me.chkPurgeCDL.UseVisualStyleBackColor = False
        '
        'frmNCOA
        '
        Me.frmNCOA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmNCOA.Controls.Add(Me.chkApply)
        Me.frmNCOA.Controls.Add(Me.chkPurge)
        Me.frmNCOA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmNCOA.Location = New System.Drawing.Point(1, 127)
        Me.frmNCOA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmNCOA.Name = "frmNCOA"
        Me.frmNCOA.Padding = New System.Windows.Forms.Padding(0)
        Me.frmNCOA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmNCOA.Size = New System.Drawing.Size(346, 70)
        Me.frmNCOA.TabIndex = 11
        Me.frmNCOA.TabStop = False
        Me.frmNCOA.Text = "NCOA Matching"
        '
        'chkApply
        '
        Me.chkApply.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkApply.Checked = True
        Me.chkApply.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkApply.Location = New System.Drawing.Point(9, 20)
        Me.chkApply.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkApply.Name = "chkApply"
        Me.chkApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkApply.Size = New System.Drawing.Size(150, 39)
        Me.chkApply.TabIndex = 14
        Me.chkApply.Text = "Apply Matches"
        Me.chkApply.UseVisualStyleBackColor = False
        '
        'chkPurge
        '
        Me.chkPurge.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPurge.Checked = True
        Me.chkPurge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPurge.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPurge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPurge.Location = New System.Drawing.Point(210, 20)
        Me.chkPurge.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPurge.Name = "chkPurge"
        Me.chkPurge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPurge.Size = New System.Drawing.Size(135, 39)
        Me.chkPurge.TabIndex = 13
        Me.chkPurge.Text = "Purge Nixies"
        Me.chkPurge.UseVisualStyleBackColor = False
        '
        'cmbEndUser
        '
        Me.cmbEndUser.BackColor = System.Drawing.SystemColors.Window
        Me.cmbEndUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbEndUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEndUser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbEndUser.Location = New System.Drawing.Point(9, 100)
        Me.cmbEndUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbEndUser.Name = "cmbEndUser"
        Me.cmbEndUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbEndUser.Size = New System.Drawing.Size(318, 24)
        Me.cmbEndUser.TabIndex = 9
        '
        'chkSecure
        '
        Me.chkSecure.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSecure.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSecure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSecure.Location = New System.Drawing.Point(9, 420)
        Me.chkSecure.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSecure.Name = "chkSecure"
        Me.chkSecure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSecure.Size = New System.Drawing.Size(328, 22)
        Me.chkSecure.TabIndex = 8
        Me.chkSecure.Text = "Run In Secure Mode"
        Me.chkSecure.UseVisualStyleBackColor = False
        '
        'chkReturnAll
        '
        Me.chkReturnAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkReturnAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReturnAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReturnAll.Location = New System.Drawing.Point(9, 390)
        Me.chkReturnAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkReturnAll.Name = "chkReturnAll"
        Me.chkReturnAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReturnAll.Size = New System.Drawing.Size(328, 22)
        Me.chkReturnAll.TabIndex = 7
        Me.chkReturnAll.Text = "Return Additional Information"
        Me.chkReturnAll.UseVisualStyleBackColor = False
        Me.chkReturnAll.Visible = False
        '
        'txtJobName
        '
        Me.txtJobName.AcceptsReturn = True
        Me.txtJobName.BackColor = System.Drawing.SystemColors.Window
        Me.txtJobName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtJobName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJobName.Location = New System.Drawing.Point(9, 30)
        Me.txtJobName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJobName.MaxLength = 0
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtJobName.Size = New System.Drawing.Size(319, 23)
        Me.txtJobName.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(318, 37)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "End User (This is filtered by a valid Terms of Use ID)"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(234, 21)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Job Name"
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(74, 4)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(85, 31)
        Me.cmdBack.TabIndex = 2
        Me.cmdBack.Text = "<  &Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(260, 4)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(167, 4)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(85, 31)
        Me.cmdNext.TabIndex = 0
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'lblInstructions
        '
        Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
        Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Location = New System.Drawing.Point(1, 1)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(345, 50)
        Me.lblInstructions.TabIndex = 4
        Me.lblInstructions.Text = "Select how iAddress should handle the results from the move update"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 509)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(350, 41)
        Me.Panel1.TabIndex = 5
        '
        'FormNCOAoptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(350, 551)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.lblInstructions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormNCOAoptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard - Move Update"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.frmMoveUpdateExtra.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.frmNCOA.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region 
End Class
