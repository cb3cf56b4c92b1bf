<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLogin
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
        Me.pnlFrame = New System.Windows.Forms.Panel()
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.lnkResendQR = New System.Windows.Forms.LinkLabel()
        Me.lnkForgotPassword = New System.Windows.Forms.LinkLabel()
        Me.lnkRegister = New System.Windows.Forms.LinkLabel()
        Me.cmdLogin = New System.Windows.Forms.Button()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.lblLoginTitle = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.btnLanguage = New System.Windows.Forms.Button()
        Me.pnlFrame.SuspendLayout
        Me.SuspendLayout
        '
        'pnlFrame
        '
        Me.pnlFrame.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.pnlFrame.BackColor = System.Drawing.Color.Transparent
        Me.pnlFrame.Controls.Add(Me.lblInformation)
        Me.pnlFrame.Controls.Add(Me.lnkResendQR)
        Me.pnlFrame.Controls.Add(Me.lnkForgotPassword)
        Me.pnlFrame.Controls.Add(Me.lnkRegister)
        Me.pnlFrame.Controls.Add(Me.cmdLogin)
        Me.pnlFrame.Controls.Add(Me.txtPassword)
        Me.pnlFrame.Controls.Add(Me.txtUsername)
        Me.pnlFrame.Controls.Add(Me.lblPassword)
        Me.pnlFrame.Controls.Add(Me.lblUsername)
        Me.pnlFrame.Controls.Add(Me.lblLoginTitle)
        Me.pnlFrame.Location = New System.Drawing.Point(160, 90)
        Me.pnlFrame.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlFrame.Name = "pnlFrame"
        Me.pnlFrame.Size = New System.Drawing.Size(390, 288)
        Me.pnlFrame.TabIndex = 0
        '
        'lblInformation
        '
        Me.lblInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblInformation.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblInformation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(232,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(157,Byte),Integer))
        Me.lblInformation.Location = New System.Drawing.Point(4, 71)
        Me.lblInformation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(383, 18)
        Me.lblInformation.TabIndex = 11
        Me.lblInformation.Text = "Invalid Login/Password"
        Me.lblInformation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblInformation.Visible = false
        '
        'lnkResendQR
        '
        Me.lnkResendQR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lnkResendQR.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lnkResendQR.LinkColor = System.Drawing.Color.White
        Me.lnkResendQR.Location = New System.Drawing.Point(165, 256)
        Me.lnkResendQR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkResendQR.Name = "lnkResendQR"
        Me.lnkResendQR.Size = New System.Drawing.Size(209, 16)
        Me.lnkResendQR.TabIndex = 8
        Me.lnkResendQR.TabStop = true
        Me.lnkResendQR.Text = "Resend Verification Email"
        Me.lnkResendQR.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lnkForgotPassword
        '
        Me.lnkForgotPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lnkForgotPassword.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lnkForgotPassword.LinkColor = System.Drawing.Color.White
        Me.lnkForgotPassword.Location = New System.Drawing.Point(162, 222)
        Me.lnkForgotPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkForgotPassword.Name = "lnkForgotPassword"
        Me.lnkForgotPassword.Size = New System.Drawing.Size(210, 16)
        Me.lnkForgotPassword.TabIndex = 7
        Me.lnkForgotPassword.TabStop = true
        Me.lnkForgotPassword.Text = "Forgot your password?"
        Me.lnkForgotPassword.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lnkRegister
        '
        Me.lnkRegister.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.lnkRegister.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lnkRegister.LinkColor = System.Drawing.Color.White
        Me.lnkRegister.Location = New System.Drawing.Point(23, 222)
        Me.lnkRegister.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lnkRegister.Name = "lnkRegister"
        Me.lnkRegister.Size = New System.Drawing.Size(131, 40)
        Me.lnkRegister.TabIndex = 6
        Me.lnkRegister.TabStop = true
        Me.lnkRegister.Text = "Register New User"
        '
        'cmdLogin
        '
        Me.cmdLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdLogin.AutoSize = true
        Me.cmdLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(28,Byte),Integer), CType(CType(104,Byte),Integer), CType(CType(159,Byte),Integer))
        Me.cmdLogin.Font = New System.Drawing.Font("Tahoma", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdLogin.ForeColor = System.Drawing.Color.White
        Me.cmdLogin.Location = New System.Drawing.Point(303, 178)
        Me.cmdLogin.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdLogin.Name = "cmdLogin"
        Me.cmdLogin.Size = New System.Drawing.Size(74, 36)
        Me.cmdLogin.TabIndex = 5
        Me.cmdLogin.Text = "Login"
        Me.cmdLogin.UseVisualStyleBackColor = false
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(202, 146)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(174, 23)
        Me.txtPassword.TabIndex = 4
        '
        'txtUsername
        '
        Me.txtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtUsername.Location = New System.Drawing.Point(202, 105)
        Me.txtUsername.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(174, 23)
        Me.txtUsername.TabIndex = 3
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = true
        Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblPassword.ForeColor = System.Drawing.Color.White
        Me.lblPassword.Location = New System.Drawing.Point(24, 145)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(82, 19)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Password:"
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = true
        Me.lblUsername.Font = New System.Drawing.Font("Tahoma", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblUsername.ForeColor = System.Drawing.Color.White
        Me.lblUsername.Location = New System.Drawing.Point(24, 103)
        Me.lblUsername.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(54, 19)
        Me.lblUsername.TabIndex = 1
        Me.lblUsername.Text = "Email:"
        '
        'lblLoginTitle
        '
        Me.lblLoginTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblLoginTitle.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblLoginTitle.ForeColor = System.Drawing.Color.White
        Me.lblLoginTitle.Location = New System.Drawing.Point(0, 30)
        Me.lblLoginTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLoginTitle.Name = "lblLoginTitle"
        Me.lblLoginTitle.Size = New System.Drawing.Size(390, 33)
        Me.lblLoginTitle.TabIndex = 0
        Me.lblLoginTitle.Text = "Login to iAddress"
        Me.lblLoginTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMode
        '
        Me.lblMode.AutoSize = true
        Me.lblMode.BackColor = System.Drawing.Color.Transparent
        Me.lblMode.Location = New System.Drawing.Point(645, 501)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(0, 16)
        Me.lblMode.TabIndex = 1
        '
        'btnLanguage
        '
        Me.btnLanguage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnLanguage.BackColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(114,Byte),Integer), CType(CType(184,Byte),Integer))
        Me.btnLanguage.FlatAppearance.BorderSize = 0
        Me.btnLanguage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLanguage.Image = My.Resources.Resources.lang_english
        Me.btnLanguage.Location = New System.Drawing.Point(660, 4)
        Me.btnLanguage.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLanguage.Name = "btnLanguage"
        Me.btnLanguage.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.btnLanguage.Size = New System.Drawing.Size(41, 39)
        Me.btnLanguage.TabIndex = 2
        Me.btnLanguage.UseVisualStyleBackColor = false
        '
        'FormLogin
        '
        Me.AcceptButton = Me.cmdLogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(114,Byte),Integer), CType(CType(184,Byte),Integer))
        Me.BackgroundImage = My.Resources.Resources.Splash_Screen_Final
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(705, 528)
        Me.Controls.Add(Me.btnLanguage)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.pnlFrame)
        Me.DoubleBuffered = true
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FormLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login"
        Me.pnlFrame.ResumeLayout(false)
        Me.pnlFrame.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents pnlFrame As Panel
    Friend WithEvents lnkForgotPassword As LinkLabel
    Friend WithEvents lnkRegister As LinkLabel
    Friend WithEvents cmdLogin As Button
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents txtUsername As TextBox
    Friend WithEvents lblPassword As Label
    Friend WithEvents lblUsername As Label
    Friend WithEvents lblLoginTitle As Label
    Friend WithEvents lblMode As Label
    Friend WithEvents btnLanguage As Button
    Friend WithEvents lnkResendQR As LinkLabel
    Friend WithEvents lblInformation As Label
End Class
