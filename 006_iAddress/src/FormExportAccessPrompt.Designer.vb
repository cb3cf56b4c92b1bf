<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExportAccessPrompt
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
    Public WithEvents txtTable As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdAddTable As System.Windows.Forms.Button
    Public WithEvents cmdReplace As System.Windows.Forms.Button
    Public WithEvents lblTableName As System.Windows.Forms.Label
    Public WithEvents lblPrompt As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExportAccessPrompt))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtTable = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdAddTable = New System.Windows.Forms.Button()
        Me.cmdReplace = New System.Windows.Forms.Button()
        Me.lblTableName = New System.Windows.Forms.Label()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtTable
        '
        Me.txtTable.AcceptsReturn = True
        Me.txtTable.BackColor = System.Drawing.SystemColors.Window
        Me.txtTable.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTable.Location = New System.Drawing.Point(124, 152)
        Me.txtTable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTable.MaxLength = 0
        Me.txtTable.Name = "txtTable"
        Me.txtTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTable.Size = New System.Drawing.Size(131, 23)
        Me.txtTable.TabIndex = 4
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(528, 148)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(90, 31)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdAddTable
        '
        Me.cmdAddTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAddTable.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddTable.ForeColor = System.Drawing.Color.White
        Me.cmdAddTable.Location = New System.Drawing.Point(264, 148)
        Me.cmdAddTable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAddTable.Name = "cmdAddTable"
        Me.cmdAddTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddTable.Size = New System.Drawing.Size(115, 31)
        Me.cmdAddTable.TabIndex = 2
        Me.cmdAddTable.Text = "Add Table"
        Me.cmdAddTable.UseVisualStyleBackColor = False
        '
        'cmdReplace
        '
        Me.cmdReplace.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdReplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReplace.ForeColor = System.Drawing.Color.White
        Me.cmdReplace.Location = New System.Drawing.Point(430, 148)
        Me.cmdReplace.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdReplace.Name = "cmdReplace"
        Me.cmdReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReplace.Size = New System.Drawing.Size(90, 31)
        Me.cmdReplace.TabIndex = 1
        Me.cmdReplace.Text = "Replace"
        Me.cmdReplace.UseVisualStyleBackColor = False
        '
        'lblTableName
        '
        Me.lblTableName.BackColor = System.Drawing.Color.White
        Me.lblTableName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTableName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTableName.Location = New System.Drawing.Point(9, 153)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTableName.Size = New System.Drawing.Size(109, 21)
        Me.lblTableName.TabIndex = 5
        Me.lblTableName.Text = "Table Name"
        Me.lblTableName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrompt
        '
        Me.lblPrompt.BackColor = System.Drawing.Color.White
        Me.lblPrompt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrompt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrompt.Location = New System.Drawing.Point(10, 10)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrompt.Size = New System.Drawing.Size(612, 134)
        Me.lblPrompt.TabIndex = 0
        '
        'FormExportAccessPrompt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(629, 188)
        Me.Controls.Add(Me.txtTable)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAddTable)
        Me.Controls.Add(Me.cmdReplace)
        Me.Controls.Add(Me.lblTableName)
        Me.Controls.Add(Me.lblPrompt)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormExportAccessPrompt"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Exporting table to Access 97/2000"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
