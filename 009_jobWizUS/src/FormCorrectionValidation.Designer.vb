<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormCorrectionValidation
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
	Public WithEvents chkUpperLowerCase As System.Windows.Forms.CheckBox
	Public WithEvents chkLengthenAddress As System.Windows.Forms.CheckBox
	Public WithEvents chkTwoLineOutput As System.Windows.Forms.CheckBox
	Public WithEvents chkForceOneLine As System.Windows.Forms.CheckBox
	Public WithEvents chkWalkSequence As System.Windows.Forms.CheckBox
	Public WithEvents chkPreferredCityName As System.Windows.Forms.CheckBox
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.chkUpperLowerCase = New System.Windows.Forms.CheckBox()
		Me.chkLengthenAddress = New System.Windows.Forms.CheckBox()
		Me.chkTwoLineOutput = New System.Windows.Forms.CheckBox()
		Me.chkForceOneLine = New System.Windows.Forms.CheckBox()
		Me.chkWalkSequence = New System.Windows.Forms.CheckBox()
		Me.chkPreferredCityName = New System.Windows.Forms.CheckBox()
		Me.cmdBack = New System.Windows.Forms.Button()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'chkUpperLowerCase
		'
		Me.chkUpperLowerCase.Location = New System.Drawing.Point(30, 20)
		Me.chkUpperLowerCase.Size = New System.Drawing.Size(420, 21)
		Me.chkUpperLowerCase.Name = "chkUpperLowerCase"
		Me.chkUpperLowerCase.TabIndex = 0
		Me.chkUpperLowerCase.Text = "Upper and lower case"
		'
		'chkLengthenAddress
		'
		Me.chkLengthenAddress.Location = New System.Drawing.Point(30, 52)
		Me.chkLengthenAddress.Size = New System.Drawing.Size(420, 21)
		Me.chkLengthenAddress.Name = "chkLengthenAddress"
		Me.chkLengthenAddress.TabIndex = 1
		Me.chkLengthenAddress.Text = "Lengthen the address (no abbreviations)"
		'
		'chkTwoLineOutput
		'
		Me.chkTwoLineOutput.Location = New System.Drawing.Point(30, 84)
		Me.chkTwoLineOutput.Size = New System.Drawing.Size(420, 21)
		Me.chkTwoLineOutput.Name = "chkTwoLineOutput"
		Me.chkTwoLineOutput.TabIndex = 2
		Me.chkTwoLineOutput.Text = "Two line output (secondary address on ADD2)"
		'
		'chkForceOneLine
		'
		Me.chkForceOneLine.Location = New System.Drawing.Point(30, 116)
		Me.chkForceOneLine.Size = New System.Drawing.Size(420, 21)
		Me.chkForceOneLine.Name = "chkForceOneLine"
		Me.chkForceOneLine.TabIndex = 3
		Me.chkForceOneLine.Text = "Force one line output"
		'
		'chkWalkSequence
		'
		Me.chkWalkSequence.Location = New System.Drawing.Point(30, 148)
		Me.chkWalkSequence.Size = New System.Drawing.Size(420, 21)
		Me.chkWalkSequence.Name = "chkWalkSequence"
		Me.chkWalkSequence.TabIndex = 4
		Me.chkWalkSequence.Text = "Walk sequence"
		'
		'chkPreferredCityName
		'
		Me.chkPreferredCityName.Location = New System.Drawing.Point(30, 180)
		Me.chkPreferredCityName.Size = New System.Drawing.Size(420, 21)
		Me.chkPreferredCityName.Name = "chkPreferredCityName"
		Me.chkPreferredCityName.TabIndex = 5
		Me.chkPreferredCityName.Text = "Use the preferred city name"
		'
		'cmdBack
		'
		Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(208, 375)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 6
		Me.cmdBack.Text = "<  &Back"
		Me.cmdBack.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(299, 375)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 7
		Me.cmdNext.Text = "&Next  >"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 8
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'FormCorrectionValidation
		'
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(484, 411)
		Me.Controls.Add(Me.chkUpperLowerCase)
		Me.Controls.Add(Me.chkLengthenAddress)
		Me.Controls.Add(Me.chkTwoLineOutput)
		Me.Controls.Add(Me.chkForceOneLine)
		Me.Controls.Add(Me.chkWalkSequence)
		Me.Controls.Add(Me.chkPreferredCityName)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormCorrectionValidation"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Correction and Validation"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
