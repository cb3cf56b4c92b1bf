<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormAutomation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.lblPBarStatus = New System.Windows.Forms.Label()
        Me.btnShowLog = New System.Windows.Forms.Button()
        Me.tmrElapsed = New System.Windows.Forms.Timer(Me.components)
        Me.lblElapsed = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtInfo
        '
        Me.txtInfo.Location = New System.Drawing.Point(18, 96)
        Me.txtInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInfo.Size = New System.Drawing.Size(888, 395)
        Me.txtInfo.TabIndex = 0
        Me.txtInfo.WordWrap = False
        '
        'lblPBarStatus
        '
        Me.lblPBarStatus.AutoSize = True
        Me.lblPBarStatus.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lblPBarStatus.Location = New System.Drawing.Point(13, 9)
        Me.lblPBarStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPBarStatus.Name = "lblPBarStatus"
        Me.lblPBarStatus.Size = New System.Drawing.Size(72, 16)
        Me.lblPBarStatus.TabIndex = 1
        Me.lblPBarStatus.Text = "Automation"
        '
        'btnShowLog
        '
        Me.btnShowLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.btnShowLog.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnShowLog.ForeColor = System.Drawing.Color.White
        Me.btnShowLog.Location = New System.Drawing.Point(171, 35)
        Me.btnShowLog.Margin = New System.Windows.Forms.Padding(4)
        Me.btnShowLog.Name = "btnShowLog"
        Me.btnShowLog.Size = New System.Drawing.Size(88, 33)
        Me.btnShowLog.TabIndex = 2
        Me.btnShowLog.Text = "Show Log"
        Me.btnShowLog.UseVisualStyleBackColor = False
        '
        'tmrElapsed
        '
        '
        'lblElapsed
        '
        Me.lblElapsed.AutoSize = True
        Me.lblElapsed.Location = New System.Drawing.Point(12, 35)
        Me.lblElapsed.Name = "lblElapsed"
        Me.lblElapsed.Size = New System.Drawing.Size(89, 16)
        Me.lblElapsed.TabIndex = 3
        Me.lblElapsed.Text = "Time Elapsed:"
        '
        'FormAutomation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(435, 81)
        Me.Controls.Add(Me.lblElapsed)
        Me.Controls.Add(Me.btnShowLog)
        Me.Controls.Add(Me.lblPBarStatus)
        Me.Controls.Add(Me.txtInfo)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "FormAutomation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "iAddress™"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents lblPBarStatus As System.Windows.Forms.Label
    Friend WithEvents btnShowLog As System.Windows.Forms.Button
    Friend WithEvents tmrElapsed As Timer
    Friend WithEvents lblElapsed As Label
End Class
