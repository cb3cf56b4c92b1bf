<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormSelectSeedGroup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public ToolTip1 As ToolTip
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.cmdOK = New Button()
        Me.cmdCancel = New Button()
        Me.lstSeedGroups = New CheckedListBox()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = Cursors.Default
        Me.cmdOK.ForeColor = Color.White
        Me.cmdOK.Location = New Point(9, 276)
        Me.cmdOK.Margin = New Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = RightToLeft.No
        Me.cmdOK.Size = New Size(85, 31)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = Cursors.Default
        Me.cmdCancel.DialogResult = DialogResult.Cancel
        Me.cmdCancel.ForeColor = Color.White
        Me.cmdCancel.Location = New Point(131, 276)
        Me.cmdCancel.Margin = New Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = RightToLeft.No
        Me.cmdCancel.Size = New Size(85, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lstSeedGroups
        '
        Me.lstSeedGroups.BackColor = SystemColors.Window
        Me.lstSeedGroups.CheckOnClick = True
        Me.lstSeedGroups.Cursor = Cursors.Default
        Me.lstSeedGroups.ForeColor = SystemColors.WindowText
        Me.lstSeedGroups.Location = New Point(0, 0)
        Me.lstSeedGroups.Margin = New Padding(3, 4, 3, 4)
        Me.lstSeedGroups.Name = "lstSeedGroups"
        Me.lstSeedGroups.RightToLeft = RightToLeft.No
        Me.lstSeedGroups.Size = New Size(224, 256)
        Me.lstSeedGroups.TabIndex = 0
        '
        'FormSelectSeedGroup
        '
        Me.AutoScaleDimensions = New SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New Size(227, 310)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lstSeedGroups)
        Me.Cursor = Cursors.Default
        Me.Font = New Font("Tahoma", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New Point(3, 22)
        Me.Margin = New Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectSeedGroup"
        Me.RightToLeft = RightToLeft.No
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Select Seed Group"
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents cmdOK As Button
    Public WithEvents cmdCancel As Button
    Public WithEvents lstSeedGroups As CheckedListBox
End Class
