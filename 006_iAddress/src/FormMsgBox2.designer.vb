<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormMsgBox2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMsgBox2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdReject = New System.Windows.Forms.Button()
        Me.cmdConfirm = New System.Windows.Forms.Button()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdReject
        '
        Me.cmdReject.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReject.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdReject.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReject.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdReject.ForeColor = System.Drawing.Color.White
        Me.cmdReject.Location = New System.Drawing.Point(373, 173)
        Me.cmdReject.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdReject.Name = "cmdReject"
        Me.cmdReject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReject.Size = New System.Drawing.Size(76, 31)
        Me.cmdReject.TabIndex = 2
        Me.cmdReject.Text = "Cancel"
        Me.cmdReject.UseVisualStyleBackColor = False
        '
        'cmdConfirm
        '
        Me.cmdConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfirm.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdConfirm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConfirm.ForeColor = System.Drawing.Color.White
        Me.cmdConfirm.Location = New System.Drawing.Point(282, 173)
        Me.cmdConfirm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdConfirm.Name = "cmdConfirm"
        Me.cmdConfirm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConfirm.Size = New System.Drawing.Size(85, 31)
        Me.cmdConfirm.TabIndex = 1
        Me.cmdConfirm.Text = "Confirm"
        Me.cmdConfirm.UseVisualStyleBackColor = False
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(9, 10)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.Size = New System.Drawing.Size(440, 143)
        Me.txtMessage.TabIndex = 3
        '
        'FormMsgBox2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdReject
        Me.ClientSize = New System.Drawing.Size(461, 212)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.cmdReject)
        Me.Controls.Add(Me.cmdConfirm)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormMsgBox2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdReject As System.Windows.Forms.Button
    Public WithEvents cmdConfirm As System.Windows.Forms.Button
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
End Class
