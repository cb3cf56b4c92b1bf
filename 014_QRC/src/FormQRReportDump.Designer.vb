<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormQRReportDump
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public cmnDlgSave As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdExport As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtUserDefinedID As System.Windows.Forms.TextBox
    Public WithEvents cmdSearch As System.Windows.Forms.Button
    Public WithEvents grdData As System.Windows.Forms.DataGridView
    Public WithEvents lblUserID As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmnDlgSave = New System.Windows.Forms.SaveFileDialog
        Me.cmdExport = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.txtUserDefinedID = New System.Windows.Forms.TextBox
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.grdData = New System.Windows.Forms.DataGridView
        Me.clmCampaignID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmUserDefinedID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmCreateDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmURLLink = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblUserID = New System.Windows.Forms.Label
        Me.chkNewerThan = New System.Windows.Forms.CheckBox
        Me.dtpDateField = New System.Windows.Forms.DateTimePicker
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.Enabled = False
        Me.cmdExport.ForeColor = System.Drawing.Color.White
        Me.cmdExport.Location = New System.Drawing.Point(644, 443)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(85, 30)
        Me.cmdExport.TabIndex = 5
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(737, 443)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(104, 30)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'txtUserDefinedID
        '
        Me.txtUserDefinedID.AcceptsReturn = True
        Me.txtUserDefinedID.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserDefinedID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserDefinedID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserDefinedID.Location = New System.Drawing.Point(9, 30)
        Me.txtUserDefinedID.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUserDefinedID.MaxLength = 0
        Me.txtUserDefinedID.Name = "txtUserDefinedID"
        Me.txtUserDefinedID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserDefinedID.Size = New System.Drawing.Size(206, 23)
        Me.txtUserDefinedID.TabIndex = 2
        '
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSearch.ForeColor = System.Drawing.Color.White
        Me.cmdSearch.Location = New System.Drawing.Point(130, 138)
        Me.cmdSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSearch.Size = New System.Drawing.Size(85, 30)
        Me.cmdSearch.TabIndex = 1
        Me.cmdSearch.Text = "Search"
        Me.cmdSearch.UseVisualStyleBackColor = False
        '
        'grdData
        '
        Me.grdData.AllowUserToAddRows = False
        Me.grdData.AllowUserToDeleteRows = False
        Me.grdData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdData.ColumnHeadersHeight = 25
        Me.grdData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmCampaignID, Me.clmUserDefinedID, Me.clmCreateDate, Me.clmURLLink})
        Me.grdData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grdData.Location = New System.Drawing.Point(224, 0)
        Me.grdData.Margin = New System.Windows.Forms.Padding(4)
        Me.grdData.Name = "grdData"
        Me.grdData.RowHeadersVisible = False
        Me.grdData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdData.Size = New System.Drawing.Size(617, 425)
        Me.grdData.TabIndex = 0
        '
        'clmCampaignID
        '
        Me.clmCampaignID.HeaderText = "Campaign  ID"
        Me.clmCampaignID.Name = "clmCampaignID"
        '
        'clmUserDefinedID
        '
        Me.clmUserDefinedID.HeaderText = "Campaign Name"
        Me.clmUserDefinedID.Name = "clmUserDefinedID"
        '
        'clmCreateDate
        '
        Me.clmCreateDate.HeaderText = "Creation Date"
        Me.clmCreateDate.Name = "clmCreateDate"
        '
        'clmURLLink
        '
        Me.clmURLLink.HeaderText = "URL Link"
        Me.clmURLLink.Name = "clmURLLink"
        '
        'lblUserID
        '
        Me.lblUserID.BackColor = System.Drawing.Color.White
        Me.lblUserID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserID.Location = New System.Drawing.Point(9, 10)
        Me.lblUserID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserID.Size = New System.Drawing.Size(113, 21)
        Me.lblUserID.TabIndex = 3
        Me.lblUserID.Text = "Campaign Name"
        '
        'chkNewerThan
        '
        Me.chkNewerThan.AutoSize = True
        Me.chkNewerThan.Location = New System.Drawing.Point(9, 69)
        Me.chkNewerThan.Name = "chkNewerThan"
        Me.chkNewerThan.Size = New System.Drawing.Size(163, 20)
        Me.chkNewerThan.TabIndex = 6
        Me.chkNewerThan.Text = "Campaigns Newer Than"
        Me.chkNewerThan.UseVisualStyleBackColor = True
        '
        'dtpDateField
        '
        Me.dtpDateField.Enabled = False
        Me.dtpDateField.Location = New System.Drawing.Point(9, 95)
        Me.dtpDateField.Name = "dtpDateField"
        Me.dtpDateField.Size = New System.Drawing.Size(206, 23)
        Me.dtpDateField.TabIndex = 7
        '
        'FormQRReportDump
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(846, 476)
        Me.Controls.Add(Me.dtpDateField)
        Me.Controls.Add(Me.chkNewerThan)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtUserDefinedID)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.grdData)
        Me.Controls.Add(Me.lblUserID)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(472, 285)
        Me.Name = "FormQRReportDump"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Find Report"
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Friend WithEvents chkNewerThan As System.Windows.Forms.CheckBox
    Friend WithEvents dtpDateField As System.Windows.Forms.DateTimePicker
    Friend WithEvents clmCampaignID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmUserDefinedID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmCreateDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmURLLink As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
