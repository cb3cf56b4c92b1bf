<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUSCorrectOptions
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
	Public WithEvents lblInstructions As System.Windows.Forms.Label
	Public WithEvents chkWalkSequence As System.Windows.Forms.CheckBox
	Public WithEvents optNoPreference As System.Windows.Forms.RadioButton
	Public WithEvents opt2Line As System.Windows.Forms.RadioButton
	Public WithEvents optForce1Line As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmbCustomer As System.Windows.Forms.ComboBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblCustomer As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lblInstructions = New System.Windows.Forms.Label
		Me.chkWalkSequence = New System.Windows.Forms.CheckBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.optNoPreference = New System.Windows.Forms.RadioButton
		Me.opt2Line = New System.Windows.Forms.RadioButton
		Me.optForce1Line = New System.Windows.Forms.RadioButton
		Me.cmbCustomer = New System.Windows.Forms.ComboBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.lblCustomer = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optUpperCase = New System.Windows.Forms.RadioButton
        Me.optUpperLowerCase = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.optShorten = New System.Windows.Forms.RadioButton
        Me.optLengthen = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Frame1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInstructions
        '
        Me.lblInstructions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInstructions.BackColor = System.Drawing.Color.White
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Location = New System.Drawing.Point(0, 0)
        Me.lblInstructions.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(354, 55)
        Me.lblInstructions.TabIndex = 16
        Me.lblInstructions.Text = "Select your options for correction" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[* indicates USPS preference]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "---"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkWalkSequence
        '
        Me.chkWalkSequence.BackColor = System.Drawing.Color.White
        Me.chkWalkSequence.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWalkSequence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWalkSequence.Location = New System.Drawing.Point(13, 369)
        Me.chkWalkSequence.Margin = New System.Windows.Forms.Padding(4)
        Me.chkWalkSequence.Name = "chkWalkSequence"
        Me.chkWalkSequence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWalkSequence.Size = New System.Drawing.Size(325, 21)
        Me.chkWalkSequence.TabIndex = 12
        Me.chkWalkSequence.Text = "Perform Walk Sequencing"
        Me.chkWalkSequence.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.optNoPreference)
        Me.Frame1.Controls.Add(Me.opt2Line)
        Me.Frame1.Controls.Add(Me.optForce1Line)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(13, 258)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(328, 103)
        Me.Frame1.TabIndex = 10
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Address Line Formatting"
        '
        'optNoPreference
        '
        Me.optNoPreference.BackColor = System.Drawing.Color.White
        Me.optNoPreference.Checked = True
        Me.optNoPreference.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNoPreference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNoPreference.Location = New System.Drawing.Point(9, 20)
        Me.optNoPreference.Margin = New System.Windows.Forms.Padding(4)
        Me.optNoPreference.Name = "optNoPreference"
        Me.optNoPreference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNoPreference.Size = New System.Drawing.Size(188, 23)
        Me.optNoPreference.TabIndex = 3
        Me.optNoPreference.TabStop = True
        Me.optNoPreference.Text = "No Preference"
        Me.optNoPreference.UseVisualStyleBackColor = False
        '
        'opt2Line
        '
        Me.opt2Line.BackColor = System.Drawing.Color.White
        Me.opt2Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt2Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt2Line.Location = New System.Drawing.Point(9, 43)
        Me.opt2Line.Margin = New System.Windows.Forms.Padding(4)
        Me.opt2Line.Name = "opt2Line"
        Me.opt2Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt2Line.Size = New System.Drawing.Size(188, 23)
        Me.opt2Line.TabIndex = 4
        Me.opt2Line.TabStop = True
        Me.opt2Line.Text = "Prefer 2 Line"
        Me.opt2Line.UseVisualStyleBackColor = False
        '
        'optForce1Line
        '
        Me.optForce1Line.BackColor = System.Drawing.Color.White
        Me.optForce1Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.optForce1Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optForce1Line.Location = New System.Drawing.Point(9, 66)
        Me.optForce1Line.Margin = New System.Windows.Forms.Padding(4)
        Me.optForce1Line.Name = "optForce1Line"
        Me.optForce1Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optForce1Line.Size = New System.Drawing.Size(188, 23)
        Me.optForce1Line.TabIndex = 5
        Me.optForce1Line.TabStop = True
        Me.optForce1Line.Text = "Force 1 Line *"
        Me.optForce1Line.UseVisualStyleBackColor = False
        '
        'cmbCustomer
        '
        Me.cmbCustomer.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCustomer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCustomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustomer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCustomer.Location = New System.Drawing.Point(102, 394)
        Me.cmbCustomer.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCustomer.Size = New System.Drawing.Size(236, 24)
        Me.cmbCustomer.TabIndex = 6
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(256, 422)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(13, 422)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(85, 31)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblCustomer
        '
        Me.lblCustomer.BackColor = System.Drawing.Color.White
        Me.lblCustomer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCustomer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCustomer.Location = New System.Drawing.Point(13, 394)
        Me.lblCustomer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCustomer.Size = New System.Drawing.Size(85, 21)
        Me.lblCustomer.TabIndex = 9
        Me.lblCustomer.Text = "Customer"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.optUpperCase)
        Me.GroupBox1.Controls.Add(Me.optUpperLowerCase)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(13, 52)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(328, 90)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Casing"
        '
        'optUpperCase
        '
        Me.optUpperCase.BackColor = System.Drawing.Color.White
        Me.optUpperCase.Checked = True
        Me.optUpperCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUpperCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUpperCase.Location = New System.Drawing.Point(9, 20)
        Me.optUpperCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optUpperCase.Name = "optUpperCase"
        Me.optUpperCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUpperCase.Size = New System.Drawing.Size(316, 21)
        Me.optUpperCase.TabIndex = 8
        Me.optUpperCase.TabStop = True
        Me.optUpperCase.Text = "All U&pper Case *          i.e. 123 MAPLE ROAD"
        Me.optUpperCase.UseVisualStyleBackColor = False
        '
        'optUpperLowerCase
        '
        Me.optUpperLowerCase.BackColor = System.Drawing.Color.White
        Me.optUpperLowerCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUpperLowerCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUpperLowerCase.Location = New System.Drawing.Point(9, 64)
        Me.optUpperLowerCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optUpperLowerCase.Name = "optUpperLowerCase"
        Me.optUpperLowerCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUpperLowerCase.Size = New System.Drawing.Size(316, 21)
        Me.optUpperLowerCase.TabIndex = 7
        Me.optUpperLowerCase.TabStop = True
        Me.optUpperLowerCase.Text = "&Upper/Lower Case        i.e. 123 Maple Road"
        Me.optUpperLowerCase.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(140, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(29, 21)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "OR"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.optShorten)
        Me.Frame2.Controls.Add(Me.optLengthen)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(13, 150)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(328, 100)
        Me.Frame2.TabIndex = 18
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Abbreviation"
        '
        'optShorten
        '
        Me.optShorten.BackColor = System.Drawing.Color.White
        Me.optShorten.Checked = True
        Me.optShorten.Cursor = System.Windows.Forms.Cursors.Default
        Me.optShorten.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShorten.Location = New System.Drawing.Point(9, 20)
        Me.optShorten.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optShorten.Name = "optShorten"
        Me.optShorten.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optShorten.Size = New System.Drawing.Size(316, 31)
        Me.optShorten.TabIndex = 9
        Me.optShorten.TabStop = True
        Me.optShorten.Text = "Sho&rten Address *   i.e Street -> St."
        Me.optShorten.UseVisualStyleBackColor = False
        '
        'optLengthen
        '
        Me.optLengthen.BackColor = System.Drawing.Color.White
        Me.optLengthen.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLengthen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLengthen.Location = New System.Drawing.Point(9, 69)
        Me.optLengthen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optLengthen.Name = "optLengthen"
        Me.optLengthen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLengthen.Size = New System.Drawing.Size(316, 21)
        Me.optLengthen.TabIndex = 10
        Me.optLengthen.TabStop = True
        Me.optLengthen.Text = "Fu&ll Street Type        i.e. St. -> Street"
        Me.optLengthen.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(140, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(29, 21)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "OR"
        '
        'FormUSCorrectOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(354, 457)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmbCustomer)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblCustomer)
        Me.Controls.Add(Me.chkWalkSequence)
        Me.Controls.Add(Me.lblInstructions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = Global.iAddress.My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormUSCorrectOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Correction"
        Me.Frame1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents optUpperCase As System.Windows.Forms.RadioButton
    Public WithEvents optUpperLowerCase As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents optShorten As System.Windows.Forms.RadioButton
    Public WithEvents optLengthen As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
#End Region
End Class
