<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormQRCCreate
    Inherits System.Windows.Forms.Form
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
    Public WithEvents pBar As System.Windows.Forms.ProgressBar
    Public WithEvents frmPBar As System.Windows.Forms.GroupBox
    Public WithEvents chkSaveToDisk As System.Windows.Forms.CheckBox
    Public WithEvents txtAdditionalParameters As System.Windows.Forms.TextBox
    Public WithEvents lblURLLink2 As System.Windows.Forms.Label
    Public WithEvents lblAdditionalParameters As System.Windows.Forms.Label
    Public WithEvents frmManage As System.Windows.Forms.GroupBox
    Public WithEvents txtUserDefined As System.Windows.Forms.TextBox
    Public WithEvents lblCharactersRemainingManage As System.Windows.Forms.Label
    Public WithEvents txtURLManage As System.Windows.Forms.TextBox
    Public WithEvents cmdTestURLManage As System.Windows.Forms.Button
    Public WithEvents lblUserDefinedID As System.Windows.Forms.Label
    Public WithEvents cmdCreate As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frmPBar = New System.Windows.Forms.GroupBox()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.chkSaveToDisk = New System.Windows.Forms.CheckBox()
        Me.frmManage = New System.Windows.Forms.GroupBox()
        Me.txtUserDefined = New System.Windows.Forms.TextBox()
        Me.grdFields = New System.Windows.Forms.ListBox()
        Me.txtURLManage = New System.Windows.Forms.TextBox()
        Me.cmdTestURLManage = New System.Windows.Forms.Button()
        Me.lblUserDefinedID = New System.Windows.Forms.Label()
        Me.txtAdditionalParameters = New System.Windows.Forms.TextBox()
        Me.lblCharactersRemainingManage = New System.Windows.Forms.Label()
        Me.lblURLLink2 = New System.Windows.Forms.Label()
        Me.lblAdditionalParameters = New System.Windows.Forms.Label()
        Me.cmdCreate = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lblQRImagePrefix = New System.Windows.Forms.Label()
        Me.txtQRImagePrefix = New System.Windows.Forms.TextBox()
        Me.frmPBar.SuspendLayout()
        Me.frmManage.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPBar
        '
        Me.frmPBar.BackColor = System.Drawing.Color.White
        Me.frmPBar.Controls.Add(Me.pBar)
        Me.frmPBar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmPBar.Location = New System.Drawing.Point(0, 138)
        Me.frmPBar.Margin = New System.Windows.Forms.Padding(4)
        Me.frmPBar.Name = "frmPBar"
        Me.frmPBar.Padding = New System.Windows.Forms.Padding(0)
        Me.frmPBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmPBar.Size = New System.Drawing.Size(589, 50)
        Me.frmPBar.TabIndex = 18
        Me.frmPBar.TabStop = False
        Me.frmPBar.Text = "Populating List"
        Me.frmPBar.Visible = False
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(9, 20)
        Me.pBar.Margin = New System.Windows.Forms.Padding(4)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(570, 25)
        Me.pBar.TabIndex = 19
        '
        'chkSaveToDisk
        '
        Me.chkSaveToDisk.BackColor = System.Drawing.Color.White
        Me.chkSaveToDisk.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSaveToDisk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaveToDisk.Location = New System.Drawing.Point(9, 345)
        Me.chkSaveToDisk.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSaveToDisk.Name = "chkSaveToDisk"
        Me.chkSaveToDisk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSaveToDisk.Size = New System.Drawing.Size(178, 21)
        Me.chkSaveToDisk.TabIndex = 17
        Me.chkSaveToDisk.Text = "Save QR codes to disk"
        Me.chkSaveToDisk.UseVisualStyleBackColor = False
        '
        'frmManage
        '
        Me.frmManage.BackColor = System.Drawing.Color.White
        Me.frmManage.Controls.Add(Me.txtUserDefined)
        Me.frmManage.Controls.Add(Me.grdFields)
        Me.frmManage.Controls.Add(Me.txtURLManage)
        Me.frmManage.Controls.Add(Me.cmdTestURLManage)
        Me.frmManage.Controls.Add(Me.lblUserDefinedID)
        Me.frmManage.Controls.Add(Me.txtAdditionalParameters)
        Me.frmManage.Controls.Add(Me.lblCharactersRemainingManage)
        Me.frmManage.Controls.Add(Me.lblURLLink2)
        Me.frmManage.Controls.Add(Me.lblAdditionalParameters)
        Me.frmManage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmManage.Location = New System.Drawing.Point(4, 1)
        Me.frmManage.Margin = New System.Windows.Forms.Padding(4)
        Me.frmManage.Name = "frmManage"
        Me.frmManage.Padding = New System.Windows.Forms.Padding(0)
        Me.frmManage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmManage.Size = New System.Drawing.Size(589, 336)
        Me.frmManage.TabIndex = 12
        Me.frmManage.TabStop = False
        '
        'txtUserDefined
        '
        Me.txtUserDefined.AcceptsReturn = True
        Me.txtUserDefined.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserDefined.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserDefined.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserDefined.Location = New System.Drawing.Point(9, 35)
        Me.txtUserDefined.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUserDefined.MaxLength = 100
        Me.txtUserDefined.Name = "txtUserDefined"
        Me.txtUserDefined.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserDefined.Size = New System.Drawing.Size(402, 23)
        Me.txtUserDefined.TabIndex = 0
        '
        'grdFields
        '
        Me.grdFields.FormattingEnabled = True
        Me.grdFields.ItemHeight = 16
        Me.grdFields.Location = New System.Drawing.Point(418, 21)
        Me.grdFields.Name = "grdFields"
        Me.grdFields.Size = New System.Drawing.Size(168, 308)
        Me.grdFields.TabIndex = 17
        '
        'txtURLManage
        '
        Me.txtURLManage.AcceptsReturn = True
        Me.txtURLManage.BackColor = System.Drawing.SystemColors.Window
        Me.txtURLManage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtURLManage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtURLManage.Location = New System.Drawing.Point(9, 209)
        Me.txtURLManage.Margin = New System.Windows.Forms.Padding(4)
        Me.txtURLManage.MaxLength = 0
        Me.txtURLManage.Multiline = True
        Me.txtURLManage.Name = "txtURLManage"
        Me.txtURLManage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtURLManage.Size = New System.Drawing.Size(402, 96)
        Me.txtURLManage.TabIndex = 6
        '
        'cmdTestURLManage
        '
        Me.cmdTestURLManage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdTestURLManage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTestURLManage.ForeColor = System.Drawing.Color.White
        Me.cmdTestURLManage.Location = New System.Drawing.Point(9, 305)
        Me.cmdTestURLManage.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTestURLManage.Name = "cmdTestURLManage"
        Me.cmdTestURLManage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTestURLManage.Size = New System.Drawing.Size(178, 31)
        Me.cmdTestURLManage.TabIndex = 7
        Me.cmdTestURLManage.Text = "Test URL"
        Me.cmdTestURLManage.UseVisualStyleBackColor = False
        '
        'lblUserDefinedID
        '
        Me.lblUserDefinedID.BackColor = System.Drawing.Color.White
        Me.lblUserDefinedID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserDefinedID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserDefinedID.Location = New System.Drawing.Point(4, 16)
        Me.lblUserDefinedID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUserDefinedID.Name = "lblUserDefinedID"
        Me.lblUserDefinedID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserDefinedID.Size = New System.Drawing.Size(407, 21)
        Me.lblUserDefinedID.TabIndex = 11
        Me.lblUserDefinedID.Text = "Campaign Name (Optional)"
        '
        'txtAdditionalParameters
        '
        Me.txtAdditionalParameters.AcceptsReturn = True
        Me.txtAdditionalParameters.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdditionalParameters.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAdditionalParameters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdditionalParameters.Location = New System.Drawing.Point(9, 89)
        Me.txtAdditionalParameters.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAdditionalParameters.MaxLength = 0
        Me.txtAdditionalParameters.Multiline = True
        Me.txtAdditionalParameters.Name = "txtAdditionalParameters"
        Me.txtAdditionalParameters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAdditionalParameters.Size = New System.Drawing.Size(402, 91)
        Me.txtAdditionalParameters.TabIndex = 5
        '
        'lblCharactersRemainingManage
        '
        Me.lblCharactersRemainingManage.BackColor = System.Drawing.Color.White
        Me.lblCharactersRemainingManage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCharactersRemainingManage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCharactersRemainingManage.Location = New System.Drawing.Point(205, 305)
        Me.lblCharactersRemainingManage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCharactersRemainingManage.Name = "lblCharactersRemainingManage"
        Me.lblCharactersRemainingManage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCharactersRemainingManage.Size = New System.Drawing.Size(206, 21)
        Me.lblCharactersRemainingManage.TabIndex = 16
        Me.lblCharactersRemainingManage.Text = "Characters Remaining"
        '
        'lblURLLink2
        '
        Me.lblURLLink2.BackColor = System.Drawing.Color.White
        Me.lblURLLink2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblURLLink2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblURLLink2.Location = New System.Drawing.Point(9, 184)
        Me.lblURLLink2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblURLLink2.Name = "lblURLLink2"
        Me.lblURLLink2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblURLLink2.Size = New System.Drawing.Size(150, 21)
        Me.lblURLLink2.TabIndex = 15
        Me.lblURLLink2.Text = "URL for Campaign"
        '
        'lblAdditionalParameters
        '
        Me.lblAdditionalParameters.BackColor = System.Drawing.Color.White
        Me.lblAdditionalParameters.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdditionalParameters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAdditionalParameters.Location = New System.Drawing.Point(9, 64)
        Me.lblAdditionalParameters.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAdditionalParameters.Name = "lblAdditionalParameters"
        Me.lblAdditionalParameters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdditionalParameters.Size = New System.Drawing.Size(374, 21)
        Me.lblAdditionalParameters.TabIndex = 13
        Me.lblAdditionalParameters.Text = "Additional Parameters"
        '
        'cmdCreate
        '
        Me.cmdCreate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCreate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreate.ForeColor = System.Drawing.Color.White
        Me.cmdCreate.Location = New System.Drawing.Point(336, 359)
        Me.cmdCreate.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCreate.Name = "cmdCreate"
        Me.cmdCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreate.Size = New System.Drawing.Size(141, 31)
        Me.cmdCreate.TabIndex = 3
        Me.cmdCreate.Text = "Create QR Codes"
        Me.cmdCreate.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(485, 360)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(104, 30)
        Me.cmdClose.TabIndex = 20
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'lblQRImagePrefix
        '
        Me.lblQRImagePrefix.Location = New System.Drawing.Point(9, 370)
        Me.lblQRImagePrefix.Name = "lblQRImagePrefix"
        Me.lblQRImagePrefix.Size = New System.Drawing.Size(142, 16)
        Me.lblQRImagePrefix.TabIndex = 12
        Me.lblQRImagePrefix.Text = "QR Image File Prefix"
        '
        'txtQRImagePrefix
        '
        Me.txtQRImagePrefix.Location = New System.Drawing.Point(157, 367)
        Me.txtQRImagePrefix.MaxLength = 20
        Me.txtQRImagePrefix.Name = "txtQRImagePrefix"
        Me.txtQRImagePrefix.Size = New System.Drawing.Size(172, 23)
        Me.txtQRImagePrefix.TabIndex = 19
        '
        'FormQRCCreate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(601, 401)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtQRImagePrefix)
        Me.Controls.Add(Me.lblQRImagePrefix)
        Me.Controls.Add(Me.frmPBar)
        Me.Controls.Add(Me.chkSaveToDisk)
        Me.Controls.Add(Me.frmManage)
        Me.Controls.Add(Me.cmdCreate)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormQRCCreate"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create QR Code Campaign"
        Me.frmPBar.ResumeLayout(False)
        Me.frmManage.ResumeLayout(False)
        Me.frmManage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdFields As System.Windows.Forms.ListBox
    Friend WithEvents lblQRImagePrefix As System.Windows.Forms.Label
    Friend WithEvents txtQRImagePrefix As System.Windows.Forms.TextBox
    Public WithEvents cmdClose As System.Windows.Forms.Button
#End Region

End Class
