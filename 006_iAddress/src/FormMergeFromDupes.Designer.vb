<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMergeFromDupes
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
        Me.lblDupes = New System.Windows.Forms.Label()
        Me.DupesGrid = New System.Windows.Forms.DataGridView()
        Me.lblNewRecord = New System.Windows.Forms.Label()
        Me.GridNewRecord = New System.Windows.Forms.DataGridView()
        Me.cmdFirstDupeSet = New System.Windows.Forms.Button()
        Me.cmdPreviousSetOfDupes = New System.Windows.Forms.Button()
        Me.cmdNextSetOfDupes = New System.Windows.Forms.Button()
        Me.cmdLastDupeSet = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdAddRecord = New System.Windows.Forms.Button()
        Me.cmdAddAndDelete = New System.Windows.Forms.Button()
        CType(Me.DupesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridNewRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDupes
        '
        Me.lblDupes.AutoSize = True
        Me.lblDupes.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDupes.Location = New System.Drawing.Point(12, 9)
        Me.lblDupes.Name = "lblDupes"
        Me.lblDupes.Size = New System.Drawing.Size(135, 19)
        Me.lblDupes.TabIndex = 0
        Me.lblDupes.Text = "Duplicate Records"
        '
        'DupesGrid
        '
        Me.DupesGrid.AllowUserToAddRows = False
        Me.DupesGrid.AllowUserToDeleteRows = False
        Me.DupesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DupesGrid.Location = New System.Drawing.Point(16, 31)
        Me.DupesGrid.MultiSelect = False
        Me.DupesGrid.Name = "DupesGrid"
        Me.DupesGrid.ReadOnly = True
        Me.DupesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DupesGrid.ShowEditingIcon = False
        Me.DupesGrid.Size = New System.Drawing.Size(905, 267)
        Me.DupesGrid.TabIndex = 1
        '
        'lblNewRecord
        '
        Me.lblNewRecord.AutoSize = True
        Me.lblNewRecord.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewRecord.Location = New System.Drawing.Point(12, 324)
        Me.lblNewRecord.Name = "lblNewRecord"
        Me.lblNewRecord.Size = New System.Drawing.Size(94, 19)
        Me.lblNewRecord.TabIndex = 2
        Me.lblNewRecord.Text = "New Record"
        '
        'GridNewRecord
        '
        Me.GridNewRecord.AllowUserToAddRows = False
        Me.GridNewRecord.AllowUserToDeleteRows = False
        Me.GridNewRecord.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridNewRecord.Location = New System.Drawing.Point(16, 346)
        Me.GridNewRecord.Name = "GridNewRecord"
        Me.GridNewRecord.ReadOnly = True
        Me.GridNewRecord.Size = New System.Drawing.Size(905, 153)
        Me.GridNewRecord.TabIndex = 3
        '
        'cmdFirstDupeSet
        '
        Me.cmdFirstDupeSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFirstDupeSet.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFirstDupeSet.ForeColor = System.Drawing.Color.White
        Me.cmdFirstDupeSet.Location = New System.Drawing.Point(545, 304)
        Me.cmdFirstDupeSet.Name = "cmdFirstDupeSet"
        Me.cmdFirstDupeSet.Size = New System.Drawing.Size(84, 30)
        Me.cmdFirstDupeSet.TabIndex = 4
        Me.cmdFirstDupeSet.Text = "First"
        Me.cmdFirstDupeSet.UseVisualStyleBackColor = False
        '
        'cmdPreviousSetOfDupes
        '
        Me.cmdPreviousSetOfDupes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPreviousSetOfDupes.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPreviousSetOfDupes.ForeColor = System.Drawing.Color.White
        Me.cmdPreviousSetOfDupes.Location = New System.Drawing.Point(635, 304)
        Me.cmdPreviousSetOfDupes.Name = "cmdPreviousSetOfDupes"
        Me.cmdPreviousSetOfDupes.Size = New System.Drawing.Size(84, 30)
        Me.cmdPreviousSetOfDupes.TabIndex = 5
        Me.cmdPreviousSetOfDupes.Text = "Previous"
        Me.cmdPreviousSetOfDupes.UseVisualStyleBackColor = False
        '
        'cmdNextSetOfDupes
        '
        Me.cmdNextSetOfDupes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNextSetOfDupes.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNextSetOfDupes.ForeColor = System.Drawing.Color.White
        Me.cmdNextSetOfDupes.Location = New System.Drawing.Point(752, 304)
        Me.cmdNextSetOfDupes.Name = "cmdNextSetOfDupes"
        Me.cmdNextSetOfDupes.Size = New System.Drawing.Size(84, 30)
        Me.cmdNextSetOfDupes.TabIndex = 6
        Me.cmdNextSetOfDupes.Text = "Next"
        Me.cmdNextSetOfDupes.UseVisualStyleBackColor = False
        '
        'cmdLastDupeSet
        '
        Me.cmdLastDupeSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLastDupeSet.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLastDupeSet.ForeColor = System.Drawing.Color.White
        Me.cmdLastDupeSet.Location = New System.Drawing.Point(837, 304)
        Me.cmdLastDupeSet.Name = "cmdLastDupeSet"
        Me.cmdLastDupeSet.Size = New System.Drawing.Size(84, 30)
        Me.cmdLastDupeSet.TabIndex = 7
        Me.cmdLastDupeSet.Text = "Last"
        Me.cmdLastDupeSet.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(837, 508)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(84, 30)
        Me.cmdClose.TabIndex = 8
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdAddRecord
        '
        Me.cmdAddRecord.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddRecord.ForeColor = System.Drawing.Color.White
        Me.cmdAddRecord.Location = New System.Drawing.Point(16, 505)
        Me.cmdAddRecord.Name = "cmdAddRecord"
        Me.cmdAddRecord.Size = New System.Drawing.Size(131, 30)
        Me.cmdAddRecord.TabIndex = 9
        Me.cmdAddRecord.Text = "Add Record"
        Me.cmdAddRecord.UseVisualStyleBackColor = False
        '
        'cmdAddAndDelete
        '
        Me.cmdAddAndDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddAndDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddAndDelete.ForeColor = System.Drawing.Color.White
        Me.cmdAddAndDelete.Location = New System.Drawing.Point(153, 505)
        Me.cmdAddAndDelete.Name = "cmdAddAndDelete"
        Me.cmdAddAndDelete.Size = New System.Drawing.Size(131, 30)
        Me.cmdAddAndDelete.TabIndex = 10
        Me.cmdAddAndDelete.Text = "Add And Delete"
        Me.cmdAddAndDelete.UseVisualStyleBackColor = False
        '
        'FormMergeFromDupes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 543)
        Me.Controls.Add(Me.cmdAddAndDelete)
        Me.Controls.Add(Me.cmdAddRecord)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdLastDupeSet)
        Me.Controls.Add(Me.cmdNextSetOfDupes)
        Me.Controls.Add(Me.cmdPreviousSetOfDupes)
        Me.Controls.Add(Me.cmdFirstDupeSet)
        Me.Controls.Add(Me.GridNewRecord)
        Me.Controls.Add(Me.lblNewRecord)
        Me.Controls.Add(Me.DupesGrid)
        Me.Controls.Add(Me.lblDupes)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMergeFromDupes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Superior Record Creation"
        CType(Me.DupesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridNewRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDupes As Label
    Friend WithEvents DupesGrid As DataGridView
    Friend WithEvents lblNewRecord As Label
    Friend WithEvents GridNewRecord As DataGridView
    Friend WithEvents cmdFirstDupeSet As Button
    Friend WithEvents cmdPreviousSetOfDupes As Button
    Friend WithEvents cmdNextSetOfDupes As Button
    Friend WithEvents cmdLastDupeSet As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents cmdAddRecord As Button
    Friend WithEvents cmdAddAndDelete As Button
End Class
