<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormSerialManagement
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgvSerials = New System.Windows.Forms.DataGridView()
        Me.clmSerialNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmSubscriptions = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCreateAutomationAccount = New System.Windows.Forms.Button()
        Me.cmdLockAutomationAccount = New System.Windows.Forms.Button()
        Me.lblNoRecord = New System.Windows.Forms.Label()
        Me.lstAvailableSubscriptions = New System.Windows.Forms.ListView()
        CType(Me.dgvSerials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvSerials
        '
        Me.dgvSerials.AllowUserToAddRows = False
        Me.dgvSerials.AllowUserToDeleteRows = False
        Me.dgvSerials.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSerials.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSerials.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmSerialNumber, Me.clmStatus, Me.clmSubscriptions})
        Me.dgvSerials.Location = New System.Drawing.Point(15, 15)
        Me.dgvSerials.MultiSelect = False
        Me.dgvSerials.Name = "dgvSerials"
        Me.dgvSerials.ReadOnly = True
        Me.dgvSerials.RowHeadersVisible = False
        Me.dgvSerials.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSerials.Size = New System.Drawing.Size(471, 165)
        Me.dgvSerials.TabIndex = 2
        '
        'clmSerialNumber
        '
        Me.clmSerialNumber.FillWeight = 130.0!
        Me.clmSerialNumber.HeaderText = "Username"
        Me.clmSerialNumber.Name = "clmSerialNumber"
        Me.clmSerialNumber.ReadOnly = True
        Me.clmSerialNumber.Width = 130
        '
        'clmStatus
        '
        Me.clmStatus.FillWeight = 138.0!
        Me.clmStatus.HeaderText = "Status"
        Me.clmStatus.Name = "clmStatus"
        Me.clmStatus.ReadOnly = True
        Me.clmStatus.Width = 138
        '
        'clmSubscriptions
        '
        Me.clmSubscriptions.FillWeight = 200.0!
        Me.clmSubscriptions.HeaderText = "Claimed Subscriptions"
        Me.clmSubscriptions.Name = "clmSubscriptions"
        Me.clmSubscriptions.ReadOnly = True
        Me.clmSubscriptions.Width = 200
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(206, 384)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 34)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "Close"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCreateAutomationAccount
        '
        Me.cmdCreateAutomationAccount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdCreateAutomationAccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCreateAutomationAccount.ForeColor = System.Drawing.Color.White
        Me.cmdCreateAutomationAccount.Location = New System.Drawing.Point(115, 344)
        Me.cmdCreateAutomationAccount.Name = "cmdCreateAutomationAccount"
        Me.cmdCreateAutomationAccount.Size = New System.Drawing.Size(271, 34)
        Me.cmdCreateAutomationAccount.TabIndex = 5
        Me.cmdCreateAutomationAccount.Text = "Create new automation account"
        Me.cmdCreateAutomationAccount.UseVisualStyleBackColor = False
        '
        'cmdLockAutomationAccount
        '
        Me.cmdLockAutomationAccount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdLockAutomationAccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLockAutomationAccount.ForeColor = System.Drawing.Color.White
        Me.cmdLockAutomationAccount.Location = New System.Drawing.Point(115, 304)
        Me.cmdLockAutomationAccount.Name = "cmdLockAutomationAccount"
        Me.cmdLockAutomationAccount.Size = New System.Drawing.Size(271, 34)
        Me.cmdLockAutomationAccount.TabIndex = 6
        Me.cmdLockAutomationAccount.Text = "Lock account to this machine"
        Me.cmdLockAutomationAccount.UseVisualStyleBackColor = False
        '
        'lblNoRecord
        '
        Me.lblNoRecord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNoRecord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNoRecord.Location = New System.Drawing.Point(15, 15)
        Me.lblNoRecord.Name = "lblNoRecord"
        Me.lblNoRecord.Size = New System.Drawing.Size(471, 165)
        Me.lblNoRecord.TabIndex = 7
        Me.lblNoRecord.Text = "No Automation Accounts"
        '
        'lstAvailableSubscriptions
        '
        Me.lstAvailableSubscriptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAvailableSubscriptions.CheckBoxes = True
        Me.lstAvailableSubscriptions.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstAvailableSubscriptions.HideSelection = False
        Me.lstAvailableSubscriptions.Location = New System.Drawing.Point(15, 186)
        Me.lstAvailableSubscriptions.Name = "lstAvailableSubscriptions"
        Me.lstAvailableSubscriptions.ShowGroups = False
        Me.lstAvailableSubscriptions.Size = New System.Drawing.Size(471, 110)
        Me.lstAvailableSubscriptions.TabIndex = 8
        Me.lstAvailableSubscriptions.UseCompatibleStateImageBehavior = False
        Me.lstAvailableSubscriptions.View = System.Windows.Forms.View.List
        '
        'FormSerialManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(499, 422)
        Me.Controls.Add(Me.lstAvailableSubscriptions)
        Me.Controls.Add(Me.cmdLockAutomationAccount)
        Me.Controls.Add(Me.cmdCreateAutomationAccount)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.dgvSerials)
        Me.Controls.Add(Me.lblNoRecord)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSerialManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Serial Number Management"
        CType(Me.dgvSerials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvSerials As System.Windows.Forms.DataGridView
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCreateAutomationAccount As System.Windows.Forms.Button
    Friend WithEvents cmdLockAutomationAccount As System.Windows.Forms.Button
    Friend WithEvents lblNoRecord As System.Windows.Forms.Label
    Friend WithEvents lstAvailableSubscriptions As ListView
    Friend WithEvents clmSerialNumber As DataGridViewTextBoxColumn
    Friend WithEvents clmStatus As DataGridViewTextBoxColumn
    Friend WithEvents clmSubscriptions As DataGridViewTextBoxColumn
End Class
