<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPDX
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmbMailerIDs As System.Windows.Forms.ComboBox
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents txtUsername As System.Windows.Forms.TextBox
    Public WithEvents optEnvironmentProduction As System.Windows.Forms.RadioButton
    Public WithEvents optEnvironmentTEM As System.Windows.Forms.RadioButton
    Public WithEvents cmbCustomers As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frameInfo As System.Windows.Forms.GroupBox
    Public WithEvents picX As System.Windows.Forms.PictureBox
    Public WithEvents picCheck As System.Windows.Forms.PictureBox
    Public WithEvents flxUploadManifest As System.Windows.Forms.DataGridView
    Public WithEvents cmdCancelUpload As System.Windows.Forms.Button
    Public WithEvents cmdStartUpload As System.Windows.Forms.Button
    Public WithEvents cmdUploadManifest As System.Windows.Forms.Button
    Public WithEvents lblUploadInfo As System.Windows.Forms.Label
    Public WithEvents frameManifestUpload As System.Windows.Forms.GroupBox
    Public WithEvents _tabPDX_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents flxUploadList As System.Windows.Forms.DataGridView
    Public WithEvents lblUploadListInfo As System.Windows.Forms.Label
    Public WithEvents frameManifestList As System.Windows.Forms.GroupBox
    Public WithEvents _tabPDX_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents flxOutboundList As System.Windows.Forms.DataGridView
    Public WithEvents lblOutboundInfo As System.Windows.Forms.Label
    Public WithEvents frameOutboundList As System.Windows.Forms.GroupBox
    Public WithEvents _tabPDX_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents tabPDX As System.Windows.Forms.TabControl
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPDX))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frameInfo = New System.Windows.Forms.GroupBox()
        Me.cmbMailerIDs = New System.Windows.Forms.ComboBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.optEnvironmentProduction = New System.Windows.Forms.RadioButton()
        Me.optEnvironmentTEM = New System.Windows.Forms.RadioButton()
        Me.cmbCustomers = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.picX = New System.Windows.Forms.PictureBox()
        Me.picCheck = New System.Windows.Forms.PictureBox()
        Me.tabPDX = New System.Windows.Forms.TabControl()
        Me._tabPDX_TabPage0 = New System.Windows.Forms.TabPage()
        Me.frameManifestUpload = New System.Windows.Forms.GroupBox()
        Me.flxUploadManifest = New System.Windows.Forms.DataGridView()
        Me.cmdCancelUpload = New System.Windows.Forms.Button()
        Me.cmdStartUpload = New System.Windows.Forms.Button()
        Me.cmdUploadManifest = New System.Windows.Forms.Button()
        Me.lblUploadInfo = New System.Windows.Forms.Label()
        Me._tabPDX_TabPage1 = New System.Windows.Forms.TabPage()
        Me.frameManifestList = New System.Windows.Forms.GroupBox()
        Me.flxUploadList = New System.Windows.Forms.DataGridView()
        Me.lblUploadListInfo = New System.Windows.Forms.Label()
        Me._tabPDX_TabPage2 = New System.Windows.Forms.TabPage()
        Me.frameOutboundList = New System.Windows.Forms.GroupBox()
        Me.flxOutboundList = New System.Windows.Forms.DataGridView()
        Me.lblOutboundInfo = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.frameInfo.SuspendLayout()
        CType(Me.picX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPDX.SuspendLayout()
        Me._tabPDX_TabPage0.SuspendLayout()
        Me.frameManifestUpload.SuspendLayout()
        CType(Me.flxUploadManifest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabPDX_TabPage1.SuspendLayout()
        Me.frameManifestList.SuspendLayout()
        CType(Me.flxUploadList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabPDX_TabPage2.SuspendLayout()
        Me.frameOutboundList.SuspendLayout()
        CType(Me.flxOutboundList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frameInfo
        '
        Me.frameInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameInfo.BackColor = System.Drawing.SystemColors.Control
        Me.frameInfo.Controls.Add(Me.cmbMailerIDs)
        Me.frameInfo.Controls.Add(Me.txtPassword)
        Me.frameInfo.Controls.Add(Me.txtUsername)
        Me.frameInfo.Controls.Add(Me.optEnvironmentProduction)
        Me.frameInfo.Controls.Add(Me.optEnvironmentTEM)
        Me.frameInfo.Controls.Add(Me.cmbCustomers)
        Me.frameInfo.Controls.Add(Me.Label3)
        Me.frameInfo.Controls.Add(Me.Label2)
        Me.frameInfo.Controls.Add(Me.Label1)
        Me.frameInfo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameInfo.Location = New System.Drawing.Point(608, 0)
        Me.frameInfo.Name = "frameInfo"
        Me.frameInfo.Padding = New System.Windows.Forms.Padding(0)
        Me.frameInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameInfo.Size = New System.Drawing.Size(553, 137)
        Me.frameInfo.TabIndex = 11
        Me.frameInfo.TabStop = False
        Me.frameInfo.Text = "Business Customer Gateway Information"
        '
        'cmbMailerIDs
        '
        Me.cmbMailerIDs.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMailerIDs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMailerIDs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailerIDs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMailerIDs.Location = New System.Drawing.Point(8, 88)
        Me.cmbMailerIDs.Name = "cmbMailerIDs"
        Me.cmbMailerIDs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMailerIDs.Size = New System.Drawing.Size(193, 27)
        Me.cmbMailerIDs.TabIndex = 20
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(352, 104)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(193, 26)
        Me.txtPassword.TabIndex = 18
        '
        'txtUsername
        '
        Me.txtUsername.AcceptsReturn = True
        Me.txtUsername.BackColor = System.Drawing.SystemColors.Window
        Me.txtUsername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUsername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUsername.Location = New System.Drawing.Point(352, 72)
        Me.txtUsername.MaxLength = 0
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUsername.Size = New System.Drawing.Size(193, 26)
        Me.txtUsername.TabIndex = 17
        '
        'optEnvironmentProduction
        '
        Me.optEnvironmentProduction.BackColor = System.Drawing.SystemColors.Control
        Me.optEnvironmentProduction.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEnvironmentProduction.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEnvironmentProduction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEnvironmentProduction.Location = New System.Drawing.Point(296, 40)
        Me.optEnvironmentProduction.Name = "optEnvironmentProduction"
        Me.optEnvironmentProduction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEnvironmentProduction.Size = New System.Drawing.Size(177, 24)
        Me.optEnvironmentProduction.TabIndex = 14
        Me.optEnvironmentProduction.TabStop = True
        Me.optEnvironmentProduction.Text = "Production Environment"
        Me.optEnvironmentProduction.UseVisualStyleBackColor = False
        '
        'optEnvironmentTEM
        '
        Me.optEnvironmentTEM.BackColor = System.Drawing.SystemColors.Control
        Me.optEnvironmentTEM.Checked = True
        Me.optEnvironmentTEM.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEnvironmentTEM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEnvironmentTEM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEnvironmentTEM.Location = New System.Drawing.Point(296, 22)
        Me.optEnvironmentTEM.Name = "optEnvironmentTEM"
        Me.optEnvironmentTEM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEnvironmentTEM.Size = New System.Drawing.Size(209, 24)
        Me.optEnvironmentTEM.TabIndex = 13
        Me.optEnvironmentTEM.TabStop = True
        Me.optEnvironmentTEM.Text = "Test Environment For Mailers"
        Me.optEnvironmentTEM.UseVisualStyleBackColor = False
        '
        'cmbCustomers
        '
        Me.cmbCustomers.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCustomers.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCustomers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustomers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCustomers.Location = New System.Drawing.Point(8, 40)
        Me.cmbCustomers.Name = "cmbCustomers"
        Me.cmbCustomers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCustomers.Size = New System.Drawing.Size(257, 27)
        Me.cmbCustomers.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(193, 17)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Mailer ID:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(211, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(135, 24)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Password:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(207, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(139, 24)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "User: "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picX
        '
        Me.picX.BackColor = System.Drawing.SystemColors.Control
        Me.picX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picX.Cursor = System.Windows.Forms.Cursors.Default
        Me.picX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picX.Image = CType(resources.GetObject("picX.Image"), System.Drawing.Image)
        Me.picX.Location = New System.Drawing.Point(1112, 40)
        Me.picX.Name = "picX"
        Me.picX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picX.Size = New System.Drawing.Size(19, 19)
        Me.picX.TabIndex = 9
        Me.picX.TabStop = False
        Me.picX.Visible = False
        '
        'picCheck
        '
        Me.picCheck.BackColor = System.Drawing.SystemColors.Control
        Me.picCheck.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.picCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picCheck.Image = CType(resources.GetObject("picCheck.Image"), System.Drawing.Image)
        Me.picCheck.Location = New System.Drawing.Point(1088, 40)
        Me.picCheck.Name = "picCheck"
        Me.picCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picCheck.Size = New System.Drawing.Size(25, 25)
        Me.picCheck.TabIndex = 8
        Me.picCheck.TabStop = False
        Me.picCheck.Visible = False
        '
        'tabPDX
        '
        Me.tabPDX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabPDX.Controls.Add(Me._tabPDX_TabPage0)
        Me.tabPDX.Controls.Add(Me._tabPDX_TabPage1)
        Me.tabPDX.Controls.Add(Me._tabPDX_TabPage2)
        Me.tabPDX.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPDX.ItemSize = New System.Drawing.Size(42, 24)
        Me.tabPDX.Location = New System.Drawing.Point(0, 144)
        Me.tabPDX.Name = "tabPDX"
        Me.tabPDX.SelectedIndex = 0
        Me.tabPDX.Size = New System.Drawing.Size(1161, 545)
        Me.tabPDX.TabIndex = 0
        '
        '_tabPDX_TabPage0
        '
        Me._tabPDX_TabPage0.Controls.Add(Me.frameManifestUpload)
        Me._tabPDX_TabPage0.Location = New System.Drawing.Point(4, 28)
        Me._tabPDX_TabPage0.Name = "_tabPDX_TabPage0"
        Me._tabPDX_TabPage0.Size = New System.Drawing.Size(1153, 513)
        Me._tabPDX_TabPage0.TabIndex = 0
        Me._tabPDX_TabPage0.Text = "Upload Manifest Files"
        '
        'frameManifestUpload
        '
        Me.frameManifestUpload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.frameManifestUpload.BackColor = System.Drawing.SystemColors.Control
        Me.frameManifestUpload.Controls.Add(Me.flxUploadManifest)
        Me.frameManifestUpload.Controls.Add(Me.cmdCancelUpload)
        Me.frameManifestUpload.Controls.Add(Me.cmdStartUpload)
        Me.frameManifestUpload.Controls.Add(Me.cmdUploadManifest)
        Me.frameManifestUpload.Controls.Add(Me.lblUploadInfo)
        Me.frameManifestUpload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameManifestUpload.Location = New System.Drawing.Point(8, 32)
        Me.frameManifestUpload.Name = "frameManifestUpload"
        Me.frameManifestUpload.Padding = New System.Windows.Forms.Padding(0)
        Me.frameManifestUpload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameManifestUpload.Size = New System.Drawing.Size(1145, 505)
        Me.frameManifestUpload.TabIndex = 1
        Me.frameManifestUpload.TabStop = False
        '
        'flxUploadManifest
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.flxUploadManifest.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flxUploadManifest.DefaultCellStyle = DataGridViewCellStyle2
        Me.flxUploadManifest.Location = New System.Drawing.Point(8, 64)
        Me.flxUploadManifest.Name = "flxUploadManifest"
        Me.flxUploadManifest.Size = New System.Drawing.Size(1129, 433)
        Me.flxUploadManifest.TabIndex = 5
        '
        'cmdCancelUpload
        '
        Me.cmdCancelUpload.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.cmdCancelUpload.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelUpload.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelUpload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelUpload.Location = New System.Drawing.Point(352, 16)
        Me.cmdCancelUpload.Name = "cmdCancelUpload"
        Me.cmdCancelUpload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelUpload.Size = New System.Drawing.Size(137, 33)
        Me.cmdCancelUpload.TabIndex = 7
        Me.cmdCancelUpload.Text = "Cancel Upload"
        Me.cmdCancelUpload.UseVisualStyleBackColor = False
        Me.cmdCancelUpload.Visible = False
        '
        'cmdStartUpload
        '
        Me.cmdStartUpload.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.cmdStartUpload.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStartUpload.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartUpload.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStartUpload.Location = New System.Drawing.Point(216, 16)
        Me.cmdStartUpload.Name = "cmdStartUpload"
        Me.cmdStartUpload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStartUpload.Size = New System.Drawing.Size(121, 33)
        Me.cmdStartUpload.TabIndex = 6
        Me.cmdStartUpload.Text = "Start Upload"
        Me.cmdStartUpload.UseVisualStyleBackColor = False
        Me.cmdStartUpload.Visible = False
        '
        'cmdUploadManifest
        '
        Me.cmdUploadManifest.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.cmdUploadManifest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUploadManifest.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUploadManifest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUploadManifest.Location = New System.Drawing.Point(8, 16)
        Me.cmdUploadManifest.Name = "cmdUploadManifest"
        Me.cmdUploadManifest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUploadManifest.Size = New System.Drawing.Size(193, 33)
        Me.cmdUploadManifest.TabIndex = 4
        Me.cmdUploadManifest.Text = "Select Manifest File(s)"
        Me.cmdUploadManifest.UseVisualStyleBackColor = False
        '
        'lblUploadInfo
        '
        Me.lblUploadInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.lblUploadInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUploadInfo.ForeColor = System.Drawing.Color.Red
        Me.lblUploadInfo.Location = New System.Drawing.Point(8, 64)
        Me.lblUploadInfo.Name = "lblUploadInfo"
        Me.lblUploadInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUploadInfo.Size = New System.Drawing.Size(1129, 17)
        Me.lblUploadInfo.TabIndex = 10
        Me.lblUploadInfo.Visible = False
        '
        '_tabPDX_TabPage1
        '
        Me._tabPDX_TabPage1.Controls.Add(Me.frameManifestList)
        Me._tabPDX_TabPage1.Location = New System.Drawing.Point(4, 28)
        Me._tabPDX_TabPage1.Name = "_tabPDX_TabPage1"
        Me._tabPDX_TabPage1.Size = New System.Drawing.Size(1153, 513)
        Me._tabPDX_TabPage1.TabIndex = 1
        Me._tabPDX_TabPage1.Text = "List Uploaded Manifest Files"
        '
        'frameManifestList
        '
        Me.frameManifestList.BackColor = System.Drawing.SystemColors.Control
        Me.frameManifestList.Controls.Add(Me.flxUploadList)
        Me.frameManifestList.Controls.Add(Me.lblUploadListInfo)
        Me.frameManifestList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameManifestList.Location = New System.Drawing.Point(8, 32)
        Me.frameManifestList.Name = "frameManifestList"
        Me.frameManifestList.Padding = New System.Windows.Forms.Padding(0)
        Me.frameManifestList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameManifestList.Size = New System.Drawing.Size(1145, 505)
        Me.frameManifestList.TabIndex = 2
        Me.frameManifestList.TabStop = False
        '
        'flxUploadList
        '
        Me.flxUploadList.AllowUserToAddRows = False
        Me.flxUploadList.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.flxUploadList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.flxUploadList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flxUploadList.DefaultCellStyle = DataGridViewCellStyle4
        Me.flxUploadList.Location = New System.Drawing.Point(0, 8)
        Me.flxUploadList.Name = "flxUploadList"
        Me.flxUploadList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flxUploadList.Size = New System.Drawing.Size(1145, 497)
        Me.flxUploadList.TabIndex = 21
        '
        'lblUploadListInfo
        '
        Me.lblUploadListInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.lblUploadListInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUploadListInfo.ForeColor = System.Drawing.Color.Red
        Me.lblUploadListInfo.Location = New System.Drawing.Point(8, 8)
        Me.lblUploadListInfo.Name = "lblUploadListInfo"
        Me.lblUploadListInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUploadListInfo.Size = New System.Drawing.Size(1129, 17)
        Me.lblUploadListInfo.TabIndex = 22
        Me.lblUploadListInfo.Visible = False
        '
        '_tabPDX_TabPage2
        '
        Me._tabPDX_TabPage2.Controls.Add(Me.frameOutboundList)
        Me._tabPDX_TabPage2.Location = New System.Drawing.Point(4, 28)
        Me._tabPDX_TabPage2.Name = "_tabPDX_TabPage2"
        Me._tabPDX_TabPage2.Size = New System.Drawing.Size(1153, 513)
        Me._tabPDX_TabPage2.TabIndex = 2
        Me._tabPDX_TabPage2.Text = "List Outbound Customer Files"
        '
        'frameOutboundList
        '
        Me.frameOutboundList.BackColor = System.Drawing.SystemColors.Control
        Me.frameOutboundList.Controls.Add(Me.flxOutboundList)
        Me.frameOutboundList.Controls.Add(Me.lblOutboundInfo)
        Me.frameOutboundList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameOutboundList.Location = New System.Drawing.Point(8, 32)
        Me.frameOutboundList.Name = "frameOutboundList"
        Me.frameOutboundList.Padding = New System.Windows.Forms.Padding(0)
        Me.frameOutboundList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameOutboundList.Size = New System.Drawing.Size(1145, 505)
        Me.frameOutboundList.TabIndex = 3
        Me.frameOutboundList.TabStop = False
        '
        'flxOutboundList
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.flxOutboundList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.flxOutboundList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flxOutboundList.DefaultCellStyle = DataGridViewCellStyle6
        Me.flxOutboundList.Location = New System.Drawing.Point(0, 8)
        Me.flxOutboundList.Name = "flxOutboundList"
        Me.flxOutboundList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flxOutboundList.Size = New System.Drawing.Size(1145, 497)
        Me.flxOutboundList.TabIndex = 24
        '
        'lblOutboundInfo
        '
        Me.lblOutboundInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.lblOutboundInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutboundInfo.ForeColor = System.Drawing.Color.Red
        Me.lblOutboundInfo.Location = New System.Drawing.Point(8, 8)
        Me.lblOutboundInfo.Name = "lblOutboundInfo"
        Me.lblOutboundInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutboundInfo.Size = New System.Drawing.Size(1129, 17)
        Me.lblOutboundInfo.TabIndex = 23
        Me.lblOutboundInfo.Visible = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(0, 24)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(300, 100)
        Me.Image1.TabIndex = 12
        Me.Image1.TabStop = False
        '
        'frmPDX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1161, 693)
        Me.Controls.Add(Me.frameInfo)
        Me.Controls.Add(Me.picX)
        Me.Controls.Add(Me.picCheck)
        Me.Controls.Add(Me.tabPDX)
        Me.Controls.Add(Me.Image1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Name = "frmPDX"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "USPS Parcel Data Exchange"
        Me.frameInfo.ResumeLayout(False)
        Me.frameInfo.PerformLayout()
        CType(Me.picX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPDX.ResumeLayout(False)
        Me._tabPDX_TabPage0.ResumeLayout(False)
        Me.frameManifestUpload.ResumeLayout(False)
        CType(Me.flxUploadManifest, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabPDX_TabPage1.ResumeLayout(False)
        Me.frameManifestList.ResumeLayout(False)
        CType(Me.flxUploadList, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabPDX_TabPage2.ResumeLayout(False)
        Me.frameOutboundList.ResumeLayout(False)
        CType(Me.flxOutboundList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewImageColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents colManifestFile As DataGridViewTextBoxColumn
    Friend WithEvents colEnvironmanet As DataGridViewTextBoxColumn
    Friend WithEvents colUploadTime As DataGridViewTextBoxColumn
    Friend WithEvents colProcessingStatus As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents colFileDownload As DataGridViewTextBoxColumn
    Friend WithEvents colCreatedTime As DataGridViewTextBoxColumn
    Friend WithEvents colPreviouslyDownloaded As DataGridViewTextBoxColumn
    Friend WithEvents colFileSize As DataGridViewTextBoxColumn
    Friend WithEvents colOutEmpty As DataGridViewTextBoxColumn
End Class
