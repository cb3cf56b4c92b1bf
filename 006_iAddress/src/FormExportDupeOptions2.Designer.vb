<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExportDupeOptions2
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
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdContinue As System.Windows.Forms.Button
    Public WithEvents optDupes As System.Windows.Forms.RadioButton
    Public WithEvents optIsDupe As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExportDupeOptions2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdContinue = New System.Windows.Forms.Button()
        Me.optDupes = New System.Windows.Forms.RadioButton()
        Me.optIsDupe = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(149, 118)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdContinue
        '
        Me.cmdContinue.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdContinue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdContinue.ForeColor = System.Drawing.Color.White
        Me.cmdContinue.Location = New System.Drawing.Point(28, 118)
        Me.cmdContinue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdContinue.Size = New System.Drawing.Size(94, 31)
        Me.cmdContinue.TabIndex = 2
        Me.cmdContinue.Text = "Continue"
        Me.cmdContinue.UseVisualStyleBackColor = False
        '
        'optDupes
        '
        Me.optDupes.BackColor = System.Drawing.Color.White
        Me.optDupes.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDupes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDupes.Location = New System.Drawing.Point(19, 59)
        Me.optDupes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optDupes.Name = "optDupes"
        Me.optDupes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDupes.Size = New System.Drawing.Size(244, 41)
        Me.optDupes.TabIndex = 1
        Me.optDupes.TabStop = True
        Me.optDupes.Text = "Export Duplicate and the original"
        Me.optDupes.UseVisualStyleBackColor = False
        '
        'optIsDupe
        '
        Me.optIsDupe.BackColor = System.Drawing.Color.White
        Me.optIsDupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIsDupe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIsDupe.Location = New System.Drawing.Point(19, 20)
        Me.optIsDupe.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIsDupe.Name = "optIsDupe"
        Me.optIsDupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIsDupe.Size = New System.Drawing.Size(178, 31)
        Me.optIsDupe.TabIndex = 0
        Me.optIsDupe.TabStop = True
        Me.optIsDupe.Text = "Export Duplicates"
        Me.optIsDupe.UseVisualStyleBackColor = False
        '
        'FormExportDupeOptions2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(285, 164)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdContinue)
        Me.Controls.Add(Me.optDupes)
        Me.Controls.Add(Me.optIsDupe)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormExportDupeOptions2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Dupe Options"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
