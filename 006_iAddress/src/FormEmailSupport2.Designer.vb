<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEmailSupport2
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
    Public WithEvents txtPhone As System.Windows.Forms.TextBox
    Public WithEvents chkSettings As System.Windows.Forms.CheckBox
    Public WithEvents chkVersion As System.Windows.Forms.CheckBox
    Public WithEvents chkInputFile As System.Windows.Forms.CheckBox
    Public WithEvents chkCurrentJob As System.Windows.Forms.CheckBox
    Public WithEvents frmAttachments As System.Windows.Forms.GroupBox
    Public WithEvents cmbReplyBy As System.Windows.Forms.ComboBox
    Public WithEvents txtBody As System.Windows.Forms.TextBox
    Public WithEvents txtSubject As System.Windows.Forms.TextBox
    Public WithEvents txtTo As System.Windows.Forms.TextBox
    Public WithEvents txtFrom As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdEE As System.Windows.Forms.Button
    Public WithEvents lblPhone As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblStatus As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEmailSupport2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.frmAttachments = New System.Windows.Forms.GroupBox
        Me.chkSettings = New System.Windows.Forms.CheckBox
        Me.chkVersion = New System.Windows.Forms.CheckBox
        Me.chkInputFile = New System.Windows.Forms.CheckBox
        Me.chkCurrentJob = New System.Windows.Forms.CheckBox
        Me.cmbReplyBy = New System.Windows.Forms.ComboBox
        Me.txtBody = New System.Windows.Forms.TextBox
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdEE = New System.Windows.Forms.Button
        Me.lblPhone = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.frmAttachments.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPhone
        '
        Me.txtPhone.AcceptsReturn = True
        Me.txtPhone.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPhone.Location = New System.Drawing.Point(138, 162)
        Me.txtPhone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPhone.MaxLength = 40
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPhone.Size = New System.Drawing.Size(148, 23)
        Me.txtPhone.TabIndex = 17
        '
        'frmAttachments
        '
        Me.frmAttachments.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frmAttachments.BackColor = System.Drawing.Color.White
        Me.frmAttachments.Controls.Add(Me.chkSettings)
        Me.frmAttachments.Controls.Add(Me.chkVersion)
        Me.frmAttachments.Controls.Add(Me.chkInputFile)
        Me.frmAttachments.Controls.Add(Me.chkCurrentJob)
        Me.frmAttachments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmAttachments.Location = New System.Drawing.Point(9, 189)
        Me.frmAttachments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmAttachments.Name = "frmAttachments"
        Me.frmAttachments.Padding = New System.Windows.Forms.Padding(0)
        Me.frmAttachments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmAttachments.Size = New System.Drawing.Size(384, 90)
        Me.frmAttachments.TabIndex = 12
        Me.frmAttachments.TabStop = False
        Me.frmAttachments.Text = "Attachments"
        '
        'chkSettings
        '
        Me.chkSettings.BackColor = System.Drawing.Color.White
        Me.chkSettings.Checked = True
        Me.chkSettings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSettings.Location = New System.Drawing.Point(196, 59)
        Me.chkSettings.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSettings.Name = "chkSettings"
        Me.chkSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSettings.Size = New System.Drawing.Size(132, 21)
        Me.chkSettings.TabIndex = 16
        Me.chkSettings.Text = "Settings"
        Me.chkSettings.UseVisualStyleBackColor = False
        '
        'chkVersion
        '
        Me.chkVersion.BackColor = System.Drawing.Color.White
        Me.chkVersion.Checked = True
        Me.chkVersion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVersion.Location = New System.Drawing.Point(196, 20)
        Me.chkVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVersion.Size = New System.Drawing.Size(122, 21)
        Me.chkVersion.TabIndex = 15
        Me.chkVersion.Text = "Version Details"
        Me.chkVersion.UseVisualStyleBackColor = False
        '
        'chkInputFile
        '
        Me.chkInputFile.BackColor = System.Drawing.Color.White
        Me.chkInputFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInputFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInputFile.Location = New System.Drawing.Point(19, 59)
        Me.chkInputFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkInputFile.Name = "chkInputFile"
        Me.chkInputFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInputFile.Size = New System.Drawing.Size(169, 21)
        Me.chkInputFile.TabIndex = 14
        Me.chkInputFile.Text = "Input File"
        Me.chkInputFile.UseVisualStyleBackColor = False
        '
        'chkCurrentJob
        '
        Me.chkCurrentJob.BackColor = System.Drawing.Color.White
        Me.chkCurrentJob.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCurrentJob.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCurrentJob.Location = New System.Drawing.Point(19, 20)
        Me.chkCurrentJob.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCurrentJob.Name = "chkCurrentJob"
        Me.chkCurrentJob.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCurrentJob.Size = New System.Drawing.Size(174, 21)
        Me.chkCurrentJob.TabIndex = 13
        Me.chkCurrentJob.Text = "Current Job File"
        Me.chkCurrentJob.UseVisualStyleBackColor = False
        '
        'cmbReplyBy
        '
        Me.cmbReplyBy.BackColor = System.Drawing.SystemColors.Window
        Me.cmbReplyBy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbReplyBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReplyBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbReplyBy.Items.AddRange(New Object() {"Email", "Phone"})
        Me.cmbReplyBy.Location = New System.Drawing.Point(138, 128)
        Me.cmbReplyBy.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbReplyBy.Name = "cmbReplyBy"
        Me.cmbReplyBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbReplyBy.Size = New System.Drawing.Size(148, 24)
        Me.cmbReplyBy.TabIndex = 11
        '
        'txtBody
        '
        Me.txtBody.AcceptsReturn = True
        Me.txtBody.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtBody.BackColor = System.Drawing.SystemColors.Window
        Me.txtBody.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBody.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBody.Location = New System.Drawing.Point(9, 287)
        Me.txtBody.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBody.MaxLength = 0
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBody.Size = New System.Drawing.Size(383, 148)
        Me.txtBody.TabIndex = 9
        '
        'txtSubject
        '
        Me.txtSubject.AcceptsReturn = True
        Me.txtSubject.BackColor = System.Drawing.SystemColors.Window
        Me.txtSubject.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSubject.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSubject.Location = New System.Drawing.Point(65, 89)
        Me.txtSubject.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSubject.MaxLength = 0
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSubject.Size = New System.Drawing.Size(327, 23)
        Me.txtSubject.TabIndex = 8
        '
        'txtTo
        '
        Me.txtTo.AcceptsReturn = True
        Me.txtTo.BackColor = System.Drawing.SystemColors.Window
        Me.txtTo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTo.Enabled = False
        Me.txtTo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTo.Location = New System.Drawing.Point(65, 49)
        Me.txtTo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTo.MaxLength = 0
        Me.txtTo.Name = "txtTo"
        Me.txtTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTo.Size = New System.Drawing.Size(328, 23)
        Me.txtTo.TabIndex = 6
        Me.txtTo.Text = "support@vendor.example"
        '
        'txtFrom
        '
        Me.txtFrom.AcceptsReturn = True
        Me.txtFrom.BackColor = System.Drawing.SystemColors.Window
        Me.txtFrom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFrom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFrom.Location = New System.Drawing.Point(65, 10)
        Me.txtFrom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFrom.MaxLength = 0
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFrom.Size = New System.Drawing.Size(328, 23)
        Me.txtFrom.TabIndex = 4
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(317, 454)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(76, 31)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdEE
        '
        Me.cmdEE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEE.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdEE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEE.ForeColor = System.Drawing.Color.White
        Me.cmdEE.Location = New System.Drawing.Point(233, 454)
        Me.cmdEE.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdEE.Name = "cmdEE"
        Me.cmdEE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEE.Size = New System.Drawing.Size(76, 31)
        Me.cmdEE.TabIndex = 0
        Me.cmdEE.Text = "Send"
        Me.cmdEE.UseVisualStyleBackColor = False
        '
        'lblPhone
        '
        Me.lblPhone.BackColor = System.Drawing.Color.White
        Me.lblPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPhone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhone.Location = New System.Drawing.Point(9, 162)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPhone.Size = New System.Drawing.Size(114, 21)
        Me.lblPhone.TabIndex = 18
        Me.lblPhone.Text = "Phone #:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(9, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(123, 21)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Reply by:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(57, 21)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Subject:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(48, 21)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "To:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(38, 21)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "From:"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.BackColor = System.Drawing.Color.White
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(9, 445)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(206, 41)
        Me.lblStatus.TabIndex = 1
        '
        'FormEmailSupport2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(399, 489)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.frmAttachments)
        Me.Controls.Add(Me.cmbReplyBy)
        Me.Controls.Add(Me.txtBody)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdEE)
        Me.Controls.Add(Me.lblPhone)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblStatus)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormEmailSupport2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email Support"
        Me.frmAttachments.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
