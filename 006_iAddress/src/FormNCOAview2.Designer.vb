<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormNCOAview2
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
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents cmdApplyAll As System.Windows.Forms.Button
	Public WithEvents cmdRestore As System.Windows.Forms.Button
    Public WithEvents cmdUpdate As System.Windows.Forms.Button
	Public WithEvents cmbViewRecords As System.Windows.Forms.ComboBox
    Friend WithEvents ncoaGrid As System.Windows.Forms.DataGridView
    Friend WithEvents frmUpdates As System.Windows.Forms.Panel
    Friend WithEvents frmAll As System.Windows.Forms.Panel
    Friend WithEvents frmClose As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FormNCOAview2))
        Me.cmdClose = New Windows.Forms.Button()
        Me.cmdApplyAll = New Windows.Forms.Button()
        Me.cmdRestore = New Windows.Forms.Button()
        Me.cmdUpdate = New Windows.Forms.Button()
        Me.cmbViewRecords = New Windows.Forms.ComboBox()
        Me.ncoaGrid = New Windows.Forms.DataGridView()
        Me.frmUpdates = New Windows.Forms.Panel()
        Me.frmAll = New Windows.Forms.Panel()
        Me.frmClose = New Windows.Forms.Panel()
        CType(Me.ncoaGrid, ComponentModel.ISupportInitialize).BeginInit()
        Me.frmUpdates.SuspendLayout()
        Me.frmAll.SuspendLayout()
        Me.frmClose.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New Point(3, 19)
        Me.cmdClose.Margin = New Padding(3, 4, 3, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New Size(113, 28)
        Me.cmdClose.TabIndex = 9
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdApplyAll
        '
        Me.cmdApplyAll.BackColor = Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdApplyAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplyAll.ForeColor = System.Drawing.Color.White
        Me.cmdApplyAll.Location = New Point(3, 5)
        Me.cmdApplyAll.Margin = New Padding(3, 4, 3, 4)
        Me.cmdApplyAll.Name = "cmdApplyAll"
        Me.cmdApplyAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplyAll.Size = New Size(300, 26)
        Me.cmdApplyAll.TabIndex = 7
        Me.cmdApplyAll.Text = "Apply All Updates"
        Me.cmdApplyAll.UseVisualStyleBackColor = False
        '
        'cmdRestore
        '
        Me.cmdRestore.BackColor = Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRestore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRestore.ForeColor = System.Drawing.Color.White
        Me.cmdRestore.Location = New Point(3, 36)
        Me.cmdRestore.Margin = New Padding(3, 4, 3, 4)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRestore.Size = New Size(300, 26)
        Me.cmdRestore.TabIndex = 6
        Me.cmdRestore.Text = "Undo All Data Updates"
        Me.cmdRestore.UseVisualStyleBackColor = False
        '
        'cmdUpdate
        '
        Me.cmdUpdate.BackColor = Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdate.ForeColor = System.Drawing.Color.White
        Me.cmdUpdate.Location = New Point(3, 4)
        Me.cmdUpdate.Margin = New Padding(3, 4, 3, 4)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdate.Size = New Size(290, 26)
        Me.cmdUpdate.TabIndex = 4
        Me.cmdUpdate.Text = "Apply Changes to Data"
        Me.cmdUpdate.UseVisualStyleBackColor = False
        '
        'cmbViewRecords
        '
        Me.cmbViewRecords.BackColor = SystemColors.Window
        Me.cmbViewRecords.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbViewRecords.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbViewRecords.ForeColor = SystemColors.WindowText
        Me.cmbViewRecords.Location = New Point(3, 37)
        Me.cmbViewRecords.Margin = New Padding(3, 4, 3, 4)
        Me.cmbViewRecords.Name = "cmbViewRecords"
        Me.cmbViewRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbViewRecords.Size = New Size(290, 24)
        Me.cmbViewRecords.TabIndex = 3
        '
        'ncoaGrid
        '
        Me.ncoaGrid.AllowUserToAddRows = False
        Me.ncoaGrid.AllowUserToDeleteRows = False
        Me.ncoaGrid.AllowUserToOrderColumns = True
        Me.ncoaGrid.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) _
            Or AnchorStyles.Left) _
            Or AnchorStyles.Right), AnchorStyles)
        Me.ncoaGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ncoaGrid.Location = New Point(0, 83)
        Me.ncoaGrid.Margin = New Padding(3, 4, 3, 4)
        Me.ncoaGrid.MultiSelect = False
        Me.ncoaGrid.Name = "ncoaGrid"
        Me.ncoaGrid.ReadOnly = True
        Me.ncoaGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ncoaGrid.Size = New Size(956, 430)
        Me.ncoaGrid.TabIndex = 11
        '
        'frmUpdates
        '
        Me.frmUpdates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.frmUpdates.Controls.Add(Me.cmdUpdate)
        Me.frmUpdates.Controls.Add(Me.cmbViewRecords)
        Me.frmUpdates.Location = New Point(3, 3)
        Me.frmUpdates.Name = "frmUpdates"
        Me.frmUpdates.Size = New Size(297, 67)
        Me.frmUpdates.TabIndex = 12
        '
        'frmAll
        '
        Me.frmAll.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Me.frmAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.frmAll.Controls.Add(Me.cmdApplyAll)
        Me.frmAll.Controls.Add(Me.cmdRestore)
        Me.frmAll.Location = New Point(525, 3)
        Me.frmAll.Name = "frmAll"
        Me.frmAll.Size = New Size(306, 67)
        Me.frmAll.TabIndex = 13
        '
        'frmClose
        '
        Me.frmClose.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Me.frmClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.frmClose.Controls.Add(Me.cmdClose)
        Me.frmClose.Location = New Point(837, 3)
        Me.frmClose.Name = "frmClose"
        Me.frmClose.Size = New Size(119, 67)
        Me.frmClose.TabIndex = 14
        '
        'FormNCOAview2
        '
        Me.AutoScaleDimensions = New SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = Color.White
        Me.ClientSize = New Size(959, 516)
        Me.Controls.Add(Me.frmClose)
        Me.Controls.Add(Me.frmAll)
        Me.Controls.Add(Me.frmUpdates)
        Me.Controls.Add(Me.ncoaGrid)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New Font("Tahoma", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.KeyPreview = True
        Me.Location = New Point(4, 23)
        Me.Margin = New Padding(3, 4, 3, 4)
        Me.Name = "FormNCOAview2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "View Move Update Results"
        CType(Me.ncoaGrid, ComponentModel.ISupportInitialize).EndInit()
        Me.frmUpdates.ResumeLayout(False)
        Me.frmAll.ResumeLayout(False)
        Me.frmClose.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
