<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormClaimManager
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
        Me.cmdClaim = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lstSubscriptions = New System.Windows.Forms.ListBox()
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdClaim
        '
        Me.cmdClaim.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClaim.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClaim.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClaim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClaim.ForeColor = System.Drawing.Color.White
        Me.cmdClaim.Location = New System.Drawing.Point(180, 301)
        Me.cmdClaim.Name = "cmdClaim"
        Me.cmdClaim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClaim.Size = New System.Drawing.Size(95, 31)
        Me.cmdClaim.TabIndex = 1
        Me.cmdClaim.Text = "&Accept"
        Me.cmdClaim.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(281, 301)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(95, 31)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lstSubscriptions
        '
        Me.lstSubscriptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSubscriptions.FormattingEnabled = True
        Me.lstSubscriptions.ItemHeight = 16
        Me.lstSubscriptions.Location = New System.Drawing.Point(12, 76)
        Me.lstSubscriptions.Name = "lstSubscriptions"
        Me.lstSubscriptions.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstSubscriptions.Size = New System.Drawing.Size(364, 212)
        Me.lstSubscriptions.TabIndex = 3
        '
        'lblInformation
        '
        Me.lblInformation.Location = New System.Drawing.Point(12, 6)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(364, 67)
        Me.lblInformation.TabIndex = 4
        Me.lblInformation.Text = "Select one or more subscriptions to link to your user account.  If the expected " & _
            "subscription is missing please contact your subscription manager."
        '
        'FormClaimManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(383, 338)
        Me.Controls.Add(Me.lblInformation)
        Me.Controls.Add(Me.lstSubscriptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdClaim)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = Global.iAddress.My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormClaimManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "User Claim Manager"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdClaim As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lstSubscriptions As System.Windows.Forms.ListBox
    Friend WithEvents lblInformation As System.Windows.Forms.Label
End Class
