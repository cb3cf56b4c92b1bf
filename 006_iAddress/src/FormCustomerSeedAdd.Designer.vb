<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormCustomerSeedAdd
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

    Public WithEvents txtFirstName As System.Windows.Forms.TextBox
    Public WithEvents txtLastName As System.Windows.Forms.TextBox
    Public WithEvents txtName1 As System.Windows.Forms.TextBox
    Public WithEvents txtName2 As System.Windows.Forms.TextBox
    Public WithEvents txtName3 As System.Windows.Forms.TextBox
    Public WithEvents txtAdd As System.Windows.Forms.TextBox
    Public WithEvents txtAdd2 As System.Windows.Forms.TextBox
    Public WithEvents txtSeedCity As System.Windows.Forms.TextBox
    Public WithEvents txtSeedProv As System.Windows.Forms.TextBox
    Public WithEvents txtSeedPC As System.Windows.Forms.TextBox
    Public WithEvents lblFirstName As System.Windows.Forms.Label
    Public WithEvents lblLName As System.Windows.Forms.Label
    Public WithEvents lblName1 As System.Windows.Forms.Label
    Public WithEvents lblName2 As System.Windows.Forms.Label
    Public WithEvents lblName3 As System.Windows.Forms.Label
    Public WithEvents lblAdd1 As System.Windows.Forms.Label
    Public WithEvents lblAdd2 As System.Windows.Forms.Label
    Public WithEvents lblCity As System.Windows.Forms.Label
    Public WithEvents lblProv As System.Windows.Forms.Label
    Public WithEvents lblPC As System.Windows.Forms.Label
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.txtName1 = New System.Windows.Forms.TextBox()
        Me.txtName2 = New System.Windows.Forms.TextBox()
        Me.txtName3 = New System.Windows.Forms.TextBox()
        Me.txtAdd = New System.Windows.Forms.TextBox()
        Me.txtAdd2 = New System.Windows.Forms.TextBox()
        Me.txtSeedCity = New System.Windows.Forms.TextBox()
        Me.txtSeedProv = New System.Windows.Forms.TextBox()
        Me.txtSeedPC = New System.Windows.Forms.TextBox()
        Me.lblFirstName = New System.Windows.Forms.Label()
        Me.lblLName = New System.Windows.Forms.Label()
        Me.lblName1 = New System.Windows.Forms.Label()
        Me.lblName2 = New System.Windows.Forms.Label()
        Me.lblName3 = New System.Windows.Forms.Label()
        Me.lblAdd1 = New System.Windows.Forms.Label()
        Me.lblAdd2 = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblProv = New System.Windows.Forms.Label()
        Me.lblPC = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtFirstName
        '
        Me.txtFirstName.AcceptsReturn = True
        Me.txtFirstName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFirstName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFirstName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFirstName.Location = New System.Drawing.Point(122, 14)
        Me.txtFirstName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFirstName.MaxLength = 0
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFirstName.Size = New System.Drawing.Size(249, 23)
        Me.txtFirstName.TabIndex = 63
        '
        'txtLastName
        '
        Me.txtLastName.AcceptsReturn = True
        Me.txtLastName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLastName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLastName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLastName.Location = New System.Drawing.Point(122, 51)
        Me.txtLastName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLastName.MaxLength = 0
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLastName.Size = New System.Drawing.Size(249, 23)
        Me.txtLastName.TabIndex = 64
        '
        'txtName1
        '
        Me.txtName1.AcceptsReturn = True
        Me.txtName1.BackColor = System.Drawing.SystemColors.Window
        Me.txtName1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName1.Location = New System.Drawing.Point(122, 88)
        Me.txtName1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtName1.MaxLength = 0
        Me.txtName1.Name = "txtName1"
        Me.txtName1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName1.Size = New System.Drawing.Size(249, 23)
        Me.txtName1.TabIndex = 65
        '
        'txtName2
        '
        Me.txtName2.AcceptsReturn = True
        Me.txtName2.BackColor = System.Drawing.SystemColors.Window
        Me.txtName2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName2.Location = New System.Drawing.Point(122, 125)
        Me.txtName2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtName2.MaxLength = 0
        Me.txtName2.Name = "txtName2"
        Me.txtName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName2.Size = New System.Drawing.Size(249, 23)
        Me.txtName2.TabIndex = 66
        '
        'txtName3
        '
        Me.txtName3.AcceptsReturn = True
        Me.txtName3.BackColor = System.Drawing.SystemColors.Window
        Me.txtName3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName3.Location = New System.Drawing.Point(122, 162)
        Me.txtName3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtName3.MaxLength = 0
        Me.txtName3.Name = "txtName3"
        Me.txtName3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName3.Size = New System.Drawing.Size(249, 23)
        Me.txtName3.TabIndex = 67
        '
        'txtAdd
        '
        Me.txtAdd.AcceptsReturn = True
        Me.txtAdd.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAdd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdd.Location = New System.Drawing.Point(122, 199)
        Me.txtAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAdd.MaxLength = 0
        Me.txtAdd.Name = "txtAdd"
        Me.txtAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAdd.Size = New System.Drawing.Size(249, 23)
        Me.txtAdd.TabIndex = 68
        '
        'txtAdd2
        '
        Me.txtAdd2.AcceptsReturn = True
        Me.txtAdd2.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdd2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAdd2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdd2.Location = New System.Drawing.Point(122, 236)
        Me.txtAdd2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAdd2.MaxLength = 0
        Me.txtAdd2.Name = "txtAdd2"
        Me.txtAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAdd2.Size = New System.Drawing.Size(249, 23)
        Me.txtAdd2.TabIndex = 69
        '
        'txtSeedCity
        '
        Me.txtSeedCity.AcceptsReturn = True
        Me.txtSeedCity.BackColor = System.Drawing.SystemColors.Window
        Me.txtSeedCity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSeedCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSeedCity.Location = New System.Drawing.Point(122, 273)
        Me.txtSeedCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSeedCity.MaxLength = 0
        Me.txtSeedCity.Name = "txtSeedCity"
        Me.txtSeedCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSeedCity.Size = New System.Drawing.Size(249, 23)
        Me.txtSeedCity.TabIndex = 70
        '
        'txtSeedProv
        '
        Me.txtSeedProv.AcceptsReturn = True
        Me.txtSeedProv.BackColor = System.Drawing.SystemColors.Window
        Me.txtSeedProv.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSeedProv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSeedProv.Location = New System.Drawing.Point(122, 310)
        Me.txtSeedProv.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSeedProv.MaxLength = 0
        Me.txtSeedProv.Name = "txtSeedProv"
        Me.txtSeedProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSeedProv.Size = New System.Drawing.Size(84, 23)
        Me.txtSeedProv.TabIndex = 71
        '
        'txtSeedPC
        '
        Me.txtSeedPC.AcceptsReturn = True
        Me.txtSeedPC.BackColor = System.Drawing.SystemColors.Window
        Me.txtSeedPC.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSeedPC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSeedPC.Location = New System.Drawing.Point(257, 310)
        Me.txtSeedPC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSeedPC.MaxLength = 0
        Me.txtSeedPC.Name = "txtSeedPC"
        Me.txtSeedPC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSeedPC.Size = New System.Drawing.Size(114, 23)
        Me.txtSeedPC.TabIndex = 72
        '
        'lblFirstName
        '
        Me.lblFirstName.BackColor = System.Drawing.Color.White
        Me.lblFirstName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFirstName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFirstName.Location = New System.Drawing.Point(18, 15)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFirstName.Size = New System.Drawing.Size(98, 21)
        Me.lblFirstName.TabIndex = 82
        Me.lblFirstName.Text = "First Name"
        Me.lblFirstName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLName
        '
        Me.lblLName.BackColor = System.Drawing.Color.White
        Me.lblLName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLName.Location = New System.Drawing.Point(18, 52)
        Me.lblLName.Name = "lblLName"
        Me.lblLName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLName.Size = New System.Drawing.Size(98, 21)
        Me.lblLName.TabIndex = 81
        Me.lblLName.Text = "Last Name"
        Me.lblLName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblName1
        '
        Me.lblName1.BackColor = System.Drawing.Color.White
        Me.lblName1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName1.Location = New System.Drawing.Point(18, 89)
        Me.lblName1.Name = "lblName1"
        Me.lblName1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName1.Size = New System.Drawing.Size(98, 21)
        Me.lblName1.TabIndex = 80
        Me.lblName1.Text = "Name1"
        Me.lblName1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblName2
        '
        Me.lblName2.BackColor = System.Drawing.Color.White
        Me.lblName2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName2.Location = New System.Drawing.Point(18, 126)
        Me.lblName2.Name = "lblName2"
        Me.lblName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName2.Size = New System.Drawing.Size(98, 21)
        Me.lblName2.TabIndex = 79
        Me.lblName2.Text = "Name2"
        Me.lblName2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblName3
        '
        Me.lblName3.BackColor = System.Drawing.Color.White
        Me.lblName3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName3.Location = New System.Drawing.Point(18, 163)
        Me.lblName3.Name = "lblName3"
        Me.lblName3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName3.Size = New System.Drawing.Size(98, 21)
        Me.lblName3.TabIndex = 78
        Me.lblName3.Text = "Name3"
        Me.lblName3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAdd1
        '
        Me.lblAdd1.BackColor = System.Drawing.Color.White
        Me.lblAdd1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdd1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAdd1.Location = New System.Drawing.Point(18, 200)
        Me.lblAdd1.Name = "lblAdd1"
        Me.lblAdd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdd1.Size = New System.Drawing.Size(98, 21)
        Me.lblAdd1.TabIndex = 77
        Me.lblAdd1.Text = "Address1"
        Me.lblAdd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAdd2
        '
        Me.lblAdd2.BackColor = System.Drawing.Color.White
        Me.lblAdd2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAdd2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAdd2.Location = New System.Drawing.Point(18, 237)
        Me.lblAdd2.Name = "lblAdd2"
        Me.lblAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAdd2.Size = New System.Drawing.Size(98, 21)
        Me.lblAdd2.TabIndex = 76
        Me.lblAdd2.Text = "Address2"
        Me.lblAdd2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCity
        '
        Me.lblCity.BackColor = System.Drawing.Color.White
        Me.lblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCity.Location = New System.Drawing.Point(18, 274)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCity.Size = New System.Drawing.Size(98, 21)
        Me.lblCity.TabIndex = 75
        Me.lblCity.Text = "City"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProv
        '
        Me.lblProv.BackColor = System.Drawing.Color.White
        Me.lblProv.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProv.Location = New System.Drawing.Point(18, 311)
        Me.lblProv.Name = "lblProv"
        Me.lblProv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProv.Size = New System.Drawing.Size(98, 21)
        Me.lblProv.TabIndex = 74
        Me.lblProv.Text = "Province"
        Me.lblProv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPC
        '
        Me.lblPC.BackColor = System.Drawing.Color.White
        Me.lblPC.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPC.Location = New System.Drawing.Point(212, 311)
        Me.lblPC.Name = "lblPC"
        Me.lblPC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPC.Size = New System.Drawing.Size(39, 21)
        Me.lblPC.TabIndex = 73
        Me.lblPC.Text = "PC"
        Me.lblPC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(175, 350)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(95, 30)
        Me.cmdOK.TabIndex = 83
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(276, 350)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(95, 30)
        Me.cmdCancel.TabIndex = 84
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'FormCustomerSeedAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(384, 390)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.txtName1)
        Me.Controls.Add(Me.txtName2)
        Me.Controls.Add(Me.txtName3)
        Me.Controls.Add(Me.txtAdd)
        Me.Controls.Add(Me.txtAdd2)
        Me.Controls.Add(Me.txtSeedCity)
        Me.Controls.Add(Me.txtSeedProv)
        Me.Controls.Add(Me.txtSeedPC)
        Me.Controls.Add(Me.lblFirstName)
        Me.Controls.Add(Me.lblLName)
        Me.Controls.Add(Me.lblName1)
        Me.Controls.Add(Me.lblName2)
        Me.Controls.Add(Me.lblName3)
        Me.Controls.Add(Me.lblAdd1)
        Me.Controls.Add(Me.lblAdd2)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.lblProv)
        Me.Controls.Add(Me.lblPC)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCustomerSeedAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Seed Records"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
