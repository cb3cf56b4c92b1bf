<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormLicenseAgreement2
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtAgreement = New System.Windows.Forms.TextBox()
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.cmdDecline = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtAgreement
        '
        Me.txtAgreement.Location = New System.Drawing.Point(12, 12)
        Me.txtAgreement.Multiline = True
        Me.txtAgreement.Name = "txtAgreement"
        Me.txtAgreement.ReadOnly = True
        Me.txtAgreement.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAgreement.Size = New System.Drawing.Size(560, 380)
        Me.txtAgreement.TabIndex = 0
        '
        'cmdAccept
        '
        Me.cmdAccept.Location = New System.Drawing.Point(356, 404)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(105, 30)
        Me.cmdAccept.TabIndex = 1
        Me.cmdAccept.Text = "I Accept"
        '
        'cmdDecline
        '
        Me.cmdDecline.Location = New System.Drawing.Point(467, 404)
        Me.cmdDecline.Name = "cmdDecline"
        Me.cmdDecline.Size = New System.Drawing.Size(105, 30)
        Me.cmdDecline.TabIndex = 2
        Me.cmdDecline.Text = "I Decline"
        '
        'FormLicenseAgreement2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 446)
        Me.Controls.Add(Me.txtAgreement)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.cmdDecline)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLicenseAgreement2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licence Agreement"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents txtAgreement As System.Windows.Forms.TextBox
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents cmdDecline As System.Windows.Forms.Button
End Class
