<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormExtras
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents chkPrintReports As System.Windows.Forms.CheckBox
	Public WithEvents chkPrintAllLAbels As System.Windows.Forms.CheckBox
	Public WithEvents chkExport As System.Windows.Forms.CheckBox
	Public WithEvents chkDupes As System.Windows.Forms.CheckBox
	Public WithEvents chkFilter As System.Windows.Forms.CheckBox
	Public WithEvents chkUpperLowerCase As System.Windows.Forms.CheckBox
	Public WithEvents chkGender As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.Panel
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdPrevious As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents chkPhoneValidation As System.Windows.Forms.CheckBox
	Public WithEvents chkEmailValiation As System.Windows.Forms.CheckBox

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.Panel()
		Me.chkPhoneValidation = New System.Windows.Forms.CheckBox()
		Me.chkEmailValiation = New System.Windows.Forms.CheckBox()
		Me.chkPrintReports = New System.Windows.Forms.CheckBox()
		Me.chkPrintAllLAbels = New System.Windows.Forms.CheckBox()
		Me.chkExport = New System.Windows.Forms.CheckBox()
		Me.chkDupes = New System.Windows.Forms.CheckBox()
		Me.chkFilter = New System.Windows.Forms.CheckBox()
		Me.chkUpperLowerCase = New System.Windows.Forms.CheckBox()
		Me.chkGender = New System.Windows.Forms.CheckBox()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmdPrevious = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(28, 104, 159)
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.Color.White
		Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.cmdCancel.TabIndex = 7
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.Frame1.Controls.Add(Me.chkPhoneValidation)
		Me.Frame1.Controls.Add(Me.chkEmailValiation)
		Me.Frame1.Controls.Add(Me.chkPrintReports)
		Me.Frame1.Controls.Add(Me.chkPrintAllLAbels)
		Me.Frame1.Controls.Add(Me.chkExport)
		Me.Frame1.Controls.Add(Me.chkDupes)
		Me.Frame1.Controls.Add(Me.chkFilter)
		Me.Frame1.Controls.Add(Me.chkUpperLowerCase)
		Me.Frame1.Controls.Add(Me.chkGender)
		Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(125, 81)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(243, 249)
		Me.Frame1.TabIndex = 2
		Me.Frame1.Text = "Choices"
		'
		'chkPhoneValidation
		'
		Me.chkPhoneValidation.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkPhoneValidation.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPhoneValidation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPhoneValidation.Location = New System.Drawing.Point(18, 134)
		Me.chkPhoneValidation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkPhoneValidation.Name = "chkPhoneValidation"
		Me.chkPhoneValidation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPhoneValidation.Size = New System.Drawing.Size(216, 21)
		Me.chkPhoneValidation.TabIndex = 13
		Me.chkPhoneValidation.Text = "Phone Validation"
		Me.chkPhoneValidation.UseVisualStyleBackColor = False
		'
		'chkEmailValiation
		'
		Me.chkEmailValiation.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkEmailValiation.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkEmailValiation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkEmailValiation.Location = New System.Drawing.Point(18, 108)
		Me.chkEmailValiation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkEmailValiation.Name = "chkEmailValiation"
		Me.chkEmailValiation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkEmailValiation.Size = New System.Drawing.Size(216, 21)
		Me.chkEmailValiation.TabIndex = 12
		Me.chkEmailValiation.Text = "Email Validataion"
		Me.chkEmailValiation.UseVisualStyleBackColor = False
		'
		'chkPrintReports
		'
		Me.chkPrintReports.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkPrintReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPrintReports.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPrintReports.Location = New System.Drawing.Point(18, 186)
		Me.chkPrintReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkPrintReports.Name = "chkPrintReports"
		Me.chkPrintReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPrintReports.Size = New System.Drawing.Size(188, 21)
		Me.chkPrintReports.TabIndex = 11
		Me.chkPrintReports.Text = "Print Reports"
		Me.chkPrintReports.UseVisualStyleBackColor = False
		'
		'chkPrintAllLAbels
		'
		Me.chkPrintAllLAbels.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkPrintAllLAbels.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPrintAllLAbels.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPrintAllLAbels.Location = New System.Drawing.Point(18, 212)
		Me.chkPrintAllLAbels.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkPrintAllLAbels.Name = "chkPrintAllLAbels"
		Me.chkPrintAllLAbels.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPrintAllLAbels.Size = New System.Drawing.Size(188, 21)
		Me.chkPrintAllLAbels.TabIndex = 10
		Me.chkPrintAllLAbels.Text = "Print All Labels"
		Me.chkPrintAllLAbels.UseVisualStyleBackColor = False
		'
		'chkExport
		'
		Me.chkExport.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkExport.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkExport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkExport.Location = New System.Drawing.Point(18, 160)
		Me.chkExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkExport.Name = "chkExport"
		Me.chkExport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkExport.Size = New System.Drawing.Size(122, 21)
		Me.chkExport.TabIndex = 9
		Me.chkExport.Text = "Export"
		Me.chkExport.UseVisualStyleBackColor = False
		'
		'chkDupes
		'
		Me.chkDupes.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkDupes.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDupes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDupes.Location = New System.Drawing.Point(18, 4)
		Me.chkDupes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkDupes.Name = "chkDupes"
		Me.chkDupes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDupes.Size = New System.Drawing.Size(150, 21)
		Me.chkDupes.TabIndex = 8
		Me.chkDupes.Text = "Remove Duplicates"
		Me.chkDupes.UseVisualStyleBackColor = False
		'
		'chkFilter
		'
		Me.chkFilter.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkFilter.Location = New System.Drawing.Point(18, 30)
		Me.chkFilter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkFilter.Name = "chkFilter"
		Me.chkFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkFilter.Size = New System.Drawing.Size(150, 21)
		Me.chkFilter.TabIndex = 6
		Me.chkFilter.Text = "Filter Mailing"
		Me.chkFilter.UseVisualStyleBackColor = False
		'
		'chkUpperLowerCase
		'
		Me.chkUpperLowerCase.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkUpperLowerCase.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkUpperLowerCase.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkUpperLowerCase.Location = New System.Drawing.Point(18, 82)
		Me.chkUpperLowerCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkUpperLowerCase.Name = "chkUpperLowerCase"
		Me.chkUpperLowerCase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkUpperLowerCase.Size = New System.Drawing.Size(216, 21)
		Me.chkUpperLowerCase.TabIndex = 5
		Me.chkUpperLowerCase.Text = "Field Formatting (Casing, etc.)"
		Me.chkUpperLowerCase.UseVisualStyleBackColor = False
		'
		'chkGender
		'
		Me.chkGender.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.chkGender.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkGender.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkGender.Location = New System.Drawing.Point(18, 56)
		Me.chkGender.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkGender.Name = "chkGender"
		Me.chkGender.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkGender.Size = New System.Drawing.Size(216, 21)
		Me.chkGender.TabIndex = 4
		Me.chkGender.Text = "Genderize"
		Me.chkGender.UseVisualStyleBackColor = False
		'
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(28, 104, 159)
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.ForeColor = System.Drawing.Color.White
		Me.cmdNext.Location = New System.Drawing.Point(299, 375)
		Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(85, 31)
		Me.cmdNext.TabIndex = 1
		Me.cmdNext.Text = "Next >"
		Me.cmdNext.UseVisualStyleBackColor = False
		'
		'cmdPrevious
		'
		Me.cmdPrevious.BackColor = System.Drawing.Color.FromArgb(28, 104, 159)
		Me.cmdPrevious.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrevious.ForeColor = System.Drawing.Color.White
		Me.cmdPrevious.Location = New System.Drawing.Point(208, 375)
		Me.cmdPrevious.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdPrevious.Name = "cmdPrevious"
		Me.cmdPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrevious.Size = New System.Drawing.Size(85, 31)
		Me.cmdPrevious.TabIndex = 0
		Me.cmdPrevious.Text = "< Back"
		Me.cmdPrevious.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(34, 30)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(425, 31)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "Other Options"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'FormExtras
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(235, 240, 249)
		Me.ClientSize = New System.Drawing.Size(484, 412)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdPrevious)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormExtras"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Job Wizard - Other Options"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
