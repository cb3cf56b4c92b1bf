<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImportTemplate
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
        lblStatus = New System.Windows.Forms.Label()
        btnCancel = New System.Windows.Forms.Button()
        pbProgress = New System.Windows.Forms.ProgressBar()
        SuspendLayout()
        ' 
        ' lblStatus
        ' 
        lblStatus.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        lblStatus.Font = New System.Drawing.Font("Calibri", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lblStatus.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        lblStatus.Location = New System.Drawing.Point(12, 12)
        lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        lblStatus.Name = "lblStatus"
        lblStatus.Size = New System.Drawing.Size(607, 19)
        lblStatus.TabIndex = 0
        lblStatus.Text = "Status"
        lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        btnCancel.BackColor = System.Drawing.Color.FromArgb(CByte(28), CByte(104), CByte(159))
        btnCancel.ForeColor = System.Drawing.Color.White
        btnCancel.Location = New System.Drawing.Point(243, 69)
        btnCancel.Margin = New System.Windows.Forms.Padding(4)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New System.Drawing.Size(144, 28)
        btnCancel.TabIndex = 1
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' pbProgress
        ' 
        pbProgress.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        pbProgress.Location = New System.Drawing.Point(12, 43)
        pbProgress.Name = "pbProgress"
        pbProgress.Size = New System.Drawing.Size(607, 19)
        pbProgress.TabIndex = 2
        ' 
        ' FormImportTemplate
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(7F, 16F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(632, 103)
        ControlBox = False
        Controls.Add(pbProgress)
        Controls.Add(btnCancel)
        Controls.Add(lblStatus)
        Font = New System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Icon = My.Resources.Resources.IAFormIcon
        Margin = New System.Windows.Forms.Padding(4)
        MaximizeBox = False
        MinimizeBox = False
        Name = "FormImportTemplate"
        StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Text = "Import Templates"
        ResumeLayout(False)
    End Sub

    Friend WithEvents lblStatus As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents pbProgress As ProgressBar
End Class
