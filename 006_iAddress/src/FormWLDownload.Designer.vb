<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWLDownload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWLDownload))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.dgvWLJobInfo = New System.Windows.Forms.DataGridView()
        Me.clmJobID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmJobName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmStartDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmEndDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdDownload = New System.Windows.Forms.Button()
        Me.cmdReloadList = New System.Windows.Forms.Button()
        CType(Me.dgvWLJobInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(775, 505)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(97, 25)
        Me.cmdClose.TabIndex = 39
        Me.cmdClose.TabStop = False
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'dgvWLJobInfo
        '
        Me.dgvWLJobInfo.AllowUserToAddRows = False
        Me.dgvWLJobInfo.AllowUserToDeleteRows = False
        Me.dgvWLJobInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvWLJobInfo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvWLJobInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvWLJobInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmJobID, Me.clmJobName, Me.clmStartDate, Me.clmEndDate})
        Me.dgvWLJobInfo.Location = New System.Drawing.Point(0, 0)
        Me.dgvWLJobInfo.MultiSelect = False
        Me.dgvWLJobInfo.Name = "dgvWLJobInfo"
        Me.dgvWLJobInfo.ReadOnly = True
        Me.dgvWLJobInfo.RowHeadersVisible = False
        Me.dgvWLJobInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvWLJobInfo.Size = New System.Drawing.Size(877, 499)
        Me.dgvWLJobInfo.TabIndex = 40
        '
        'clmJobID
        '
        Me.clmJobID.HeaderText = "Job ID"
        Me.clmJobID.Name = "clmJobID"
        Me.clmJobID.ReadOnly = True
        Me.clmJobID.Width = 68
        '
        'clmJobName
        '
        Me.clmJobName.HeaderText = "Job Name"
        Me.clmJobName.Name = "clmJobName"
        Me.clmJobName.ReadOnly = True
        Me.clmJobName.Width = 89
        '
        'clmStartDate
        '
        Me.clmStartDate.HeaderText = "Start Date"
        Me.clmStartDate.Name = "clmStartDate"
        Me.clmStartDate.ReadOnly = True
        Me.clmStartDate.Width = 91
        '
        'clmEndDate
        '
        Me.clmEndDate.HeaderText = "End Date"
        Me.clmEndDate.Name = "clmEndDate"
        Me.clmEndDate.ReadOnly = True
        Me.clmEndDate.Width = 84
        '
        'cmdDownload
        '
        Me.cmdDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDownload.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDownload.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDownload.ForeColor = System.Drawing.Color.White
        Me.cmdDownload.Location = New System.Drawing.Point(5, 505)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDownload.Size = New System.Drawing.Size(122, 25)
        Me.cmdDownload.TabIndex = 41
        Me.cmdDownload.TabStop = False
        Me.cmdDownload.Text = "Download"
        Me.cmdDownload.UseVisualStyleBackColor = False
        '
        'cmdReloadList
        '
        Me.cmdReloadList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReloadList.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdReloadList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReloadList.ForeColor = System.Drawing.Color.White
        Me.cmdReloadList.Location = New System.Drawing.Point(133, 505)
        Me.cmdReloadList.Name = "cmdReloadList"
        Me.cmdReloadList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReloadList.Size = New System.Drawing.Size(122, 25)
        Me.cmdReloadList.TabIndex = 42
        Me.cmdReloadList.TabStop = False
        Me.cmdReloadList.Text = "Reload List"
        Me.cmdReloadList.UseVisualStyleBackColor = False
        '
        'FormWLDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(877, 537)
        Me.Controls.Add(Me.cmdReloadList)
        Me.Controls.Add(Me.cmdDownload)
        Me.Controls.Add(Me.dgvWLJobInfo)
        Me.Controls.Add(Me.cmdClose)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormWLDownload"
        Me.Text = "Download Online Jobs"
        CType(Me.dgvWLJobInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents dgvWLJobInfo As System.Windows.Forms.DataGridView
    Friend WithEvents clmJobID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmJobName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmStartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmEndDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents cmdDownload As System.Windows.Forms.Button
    Public WithEvents cmdReloadList As System.Windows.Forms.Button
End Class
