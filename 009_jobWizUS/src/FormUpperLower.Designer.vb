<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormUpperLower
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdPrevious As System.Windows.Forms.Button
	Public WithEvents optLengthenAcronyms As System.Windows.Forms.RadioButton
	Public WithEvents optShortenAcronyms As System.Windows.Forms.RadioButton
	Public WithEvents optIgnoreAcronyms As System.Windows.Forms.RadioButton
	Public WithEvents Acronyms As System.Windows.Forms.GroupBox
	Public WithEvents chkFrenchMode As System.Windows.Forms.CheckBox
	Public WithEvents optBusiness As System.Windows.Forms.RadioButton
	Public WithEvents optPerson As System.Windows.Forms.RadioButton
	Public WithEvents fraRuleCaps As System.Windows.Forms.Panel
	Public WithEvents chkCaseAcronyms As System.Windows.Forms.CheckBox
	Public WithEvents chkAddressCase As System.Windows.Forms.CheckBox
    Public WithEvents optDoubleCap As System.Windows.Forms.RadioButton
    Public WithEvents optCapitalizeFirst As System.Windows.Forms.RadioButton
    Public WithEvents optAllLowerCase As System.Windows.Forms.RadioButton
    Public WithEvents optAllUpperCase As System.Windows.Forms.RadioButton
    Public WithEvents Choices As System.Windows.Forms.GroupBox
    Public WithEvents DBFields As System.Windows.Forms.ListBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.chkFrenchMode = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.Acronyms = New System.Windows.Forms.GroupBox()
        Me.optLengthenAcronyms = New System.Windows.Forms.RadioButton()
        Me.optShortenAcronyms = New System.Windows.Forms.RadioButton()
        Me.optIgnoreAcronyms = New System.Windows.Forms.RadioButton()
        Me.Choices = New System.Windows.Forms.GroupBox()
        Me.fraRuleCaps = New System.Windows.Forms.Panel()
        Me.optPerson = New System.Windows.Forms.RadioButton()
        Me.optBusiness = New System.Windows.Forms.RadioButton()
        Me.chkCaseAcronyms = New System.Windows.Forms.CheckBox()
        Me.chkAddressCase = New System.Windows.Forms.CheckBox()
        Me.optDoubleCap = New System.Windows.Forms.RadioButton()
        Me.optCapitalizeFirst = New System.Windows.Forms.RadioButton()
        Me.optAllLowerCase = New System.Windows.Forms.RadioButton()
        Me.optAllUpperCase = New System.Windows.Forms.RadioButton()
        Me.DBFields = New System.Windows.Forms.ListBox()
        Me.Acronyms.SuspendLayout()
        Me.Choices.SuspendLayout()
        Me.fraRuleCaps.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkFrenchMode
        '
        Me.chkFrenchMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkFrenchMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFrenchMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFrenchMode.Location = New System.Drawing.Point(9, 219)
        Me.chkFrenchMode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkFrenchMode.Name = "chkFrenchMode"
        Me.chkFrenchMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFrenchMode.Size = New System.Drawing.Size(285, 26)
        Me.chkFrenchMode.TabIndex = 10
        Me.chkFrenchMode.Text = "Force French Capitilization"
        Me.ToolTip1.SetToolTip(Me.chkFrenchMode, "This forces all articles to lower case.")
        Me.chkFrenchMode.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(390, 375)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(299, 375)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(85, 31)
        Me.cmdNext.TabIndex = 12
        Me.cmdNext.Text = "Next >"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'cmdPrevious
        '
        Me.cmdPrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrevious.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrevious.ForeColor = System.Drawing.Color.White
        Me.cmdPrevious.Location = New System.Drawing.Point(208, 375)
        Me.cmdPrevious.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrevious.Size = New System.Drawing.Size(85, 31)
        Me.cmdPrevious.TabIndex = 11
        Me.cmdPrevious.Text = "< Back"
        Me.cmdPrevious.UseVisualStyleBackColor = False
        '
        'Acronyms
        '
        Me.Acronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Acronyms.Controls.Add(Me.optLengthenAcronyms)
        Me.Acronyms.Controls.Add(Me.optShortenAcronyms)
        Me.Acronyms.Controls.Add(Me.optIgnoreAcronyms)
        Me.Acronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Acronyms.Location = New System.Drawing.Point(175, 270)
        Me.Acronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Acronyms.Name = "Acronyms"
        Me.Acronyms.Padding = New System.Windows.Forms.Padding(0)
        Me.Acronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Acronyms.Size = New System.Drawing.Size(297, 97)
        Me.Acronyms.TabIndex = 6
        Me.Acronyms.TabStop = False
        Me.Acronyms.Text = "Acronyms"
        '
        'optLengthenAcronyms
        '
        Me.optLengthenAcronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optLengthenAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLengthenAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLengthenAcronyms.Location = New System.Drawing.Point(9, 68)
        Me.optLengthenAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optLengthenAcronyms.Name = "optLengthenAcronyms"
        Me.optLengthenAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLengthenAcronyms.Size = New System.Drawing.Size(275, 20)
        Me.optLengthenAcronyms.TabIndex = 9
        Me.optLengthenAcronyms.TabStop = True
        Me.optLengthenAcronyms.Text = "Lengthen Acronyms"
        Me.optLengthenAcronyms.UseVisualStyleBackColor = False
        '
        'optShortenAcronyms
        '
        Me.optShortenAcronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optShortenAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.optShortenAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShortenAcronyms.Location = New System.Drawing.Point(9, 44)
        Me.optShortenAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optShortenAcronyms.Name = "optShortenAcronyms"
        Me.optShortenAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optShortenAcronyms.Size = New System.Drawing.Size(275, 20)
        Me.optShortenAcronyms.TabIndex = 8
        Me.optShortenAcronyms.TabStop = True
        Me.optShortenAcronyms.Text = "Shorten Acronyms"
        Me.optShortenAcronyms.UseVisualStyleBackColor = False
        '
        'optIgnoreAcronyms
        '
        Me.optIgnoreAcronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optIgnoreAcronyms.Checked = True
        Me.optIgnoreAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIgnoreAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIgnoreAcronyms.Location = New System.Drawing.Point(9, 20)
        Me.optIgnoreAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optIgnoreAcronyms.Name = "optIgnoreAcronyms"
        Me.optIgnoreAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIgnoreAcronyms.Size = New System.Drawing.Size(275, 20)
        Me.optIgnoreAcronyms.TabIndex = 7
        Me.optIgnoreAcronyms.TabStop = True
        Me.optIgnoreAcronyms.Text = "Ignore Acronyms"
        Me.optIgnoreAcronyms.UseVisualStyleBackColor = False
        '
        'Choices
        '
        Me.Choices.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Choices.Controls.Add(Me.chkFrenchMode)
        Me.Choices.Controls.Add(Me.fraRuleCaps)
        Me.Choices.Controls.Add(Me.chkCaseAcronyms)
        Me.Choices.Controls.Add(Me.chkAddressCase)
        Me.Choices.Controls.Add(Me.optDoubleCap)
        Me.Choices.Controls.Add(Me.optCapitalizeFirst)
        Me.Choices.Controls.Add(Me.optAllLowerCase)
        Me.Choices.Controls.Add(Me.optAllUpperCase)
        Me.Choices.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Choices.Location = New System.Drawing.Point(175, 10)
        Me.Choices.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Choices.Name = "Choices"
        Me.Choices.Padding = New System.Windows.Forms.Padding(0)
        Me.Choices.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Choices.Size = New System.Drawing.Size(297, 252)
        Me.Choices.TabIndex = 1
        Me.Choices.TabStop = False
        Me.Choices.Text = "Choices"
        '
        'fraRuleCaps
        '
        Me.fraRuleCaps.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraRuleCaps.Controls.Add(Me.optPerson)
        Me.fraRuleCaps.Controls.Add(Me.optBusiness)
        Me.fraRuleCaps.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraRuleCaps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRuleCaps.Location = New System.Drawing.Point(28, 95)
        Me.fraRuleCaps.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraRuleCaps.Name = "fraRuleCaps"
        Me.fraRuleCaps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraRuleCaps.Size = New System.Drawing.Size(223, 50)
        Me.fraRuleCaps.TabIndex = 16
        '
        'optPerson
        '
        Me.optPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optPerson.Checked = True
        Me.optPerson.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPerson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPerson.Location = New System.Drawing.Point(9, 25)
        Me.optPerson.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPerson.Name = "optPerson"
        Me.optPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPerson.Size = New System.Drawing.Size(192, 21)
        Me.optPerson.TabIndex = 18
        Me.optPerson.TabStop = True
        Me.optPerson.Text = "Person Rules"
        Me.optPerson.UseVisualStyleBackColor = False
        '
        'optBusiness
        '
        Me.optBusiness.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optBusiness.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBusiness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBusiness.Location = New System.Drawing.Point(9, 4)
        Me.optBusiness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optBusiness.Name = "optBusiness"
        Me.optBusiness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBusiness.Size = New System.Drawing.Size(192, 21)
        Me.optBusiness.TabIndex = 17
        Me.optBusiness.TabStop = True
        Me.optBusiness.Text = "Business Rules"
        Me.optBusiness.UseVisualStyleBackColor = False
        '
        'chkCaseAcronyms
        '
        Me.chkCaseAcronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCaseAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCaseAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCaseAcronyms.Location = New System.Drawing.Point(9, 179)
        Me.chkCaseAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCaseAcronyms.Name = "chkCaseAcronyms"
        Me.chkCaseAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCaseAcronyms.Size = New System.Drawing.Size(285, 40)
        Me.chkCaseAcronyms.TabIndex = 15
        Me.chkCaseAcronyms.Text = "Use Casing from Acronym Database"
        Me.chkCaseAcronyms.UseVisualStyleBackColor = False
        '
        'chkAddressCase
        '
        Me.chkAddressCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAddressCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddressCase.Enabled = False
        Me.chkAddressCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddressCase.Location = New System.Drawing.Point(9, 153)
        Me.chkAddressCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddressCase.Name = "chkAddressCase"
        Me.chkAddressCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddressCase.Size = New System.Drawing.Size(285, 26)
        Me.chkAddressCase.TabIndex = 13
        Me.chkAddressCase.Text = "Apply Address casing rules to address fields"
        Me.chkAddressCase.UseVisualStyleBackColor = False
        '
        'optDoubleCap
        '
        Me.optDoubleCap.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optDoubleCap.Checked = True
        Me.optDoubleCap.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDoubleCap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDoubleCap.Location = New System.Drawing.Point(9, 78)
        Me.optDoubleCap.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optDoubleCap.Name = "optDoubleCap"
        Me.optDoubleCap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDoubleCap.Size = New System.Drawing.Size(197, 21)
        Me.optDoubleCap.TabIndex = 5
        Me.optDoubleCap.TabStop = True
        Me.optDoubleCap.Text = "Double Capitalization              (ex. MacGyver)"
        Me.optDoubleCap.UseVisualStyleBackColor = False
        '
        'optCapitalizeFirst
        '
        Me.optCapitalizeFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optCapitalizeFirst.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCapitalizeFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCapitalizeFirst.Location = New System.Drawing.Point(9, 49)
        Me.optCapitalizeFirst.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optCapitalizeFirst.Name = "optCapitalizeFirst"
        Me.optCapitalizeFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCapitalizeFirst.Size = New System.Drawing.Size(197, 21)
        Me.optCapitalizeFirst.TabIndex = 4
        Me.optCapitalizeFirst.TabStop = True
        Me.optCapitalizeFirst.Text = "Capitalize First"
        Me.optCapitalizeFirst.UseVisualStyleBackColor = False
        '
        'optAllLowerCase
        '
        Me.optAllLowerCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optAllLowerCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAllLowerCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAllLowerCase.Location = New System.Drawing.Point(152, 20)
        Me.optAllLowerCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAllLowerCase.Name = "optAllLowerCase"
        Me.optAllLowerCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAllLowerCase.Size = New System.Drawing.Size(142, 21)
        Me.optAllLowerCase.TabIndex = 3
        Me.optAllLowerCase.TabStop = True
        Me.optAllLowerCase.Text = "All Lower Case"
        Me.optAllLowerCase.UseVisualStyleBackColor = False
        '
        'optAllUpperCase
        '
        Me.optAllUpperCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optAllUpperCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAllUpperCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAllUpperCase.Location = New System.Drawing.Point(9, 20)
        Me.optAllUpperCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAllUpperCase.Name = "optAllUpperCase"
        Me.optAllUpperCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAllUpperCase.Size = New System.Drawing.Size(142, 21)
        Me.optAllUpperCase.TabIndex = 2
        Me.optAllUpperCase.TabStop = True
        Me.optAllUpperCase.Text = "All Upper Case"
        Me.optAllUpperCase.UseVisualStyleBackColor = False
        '
        'DBFields
        '
        Me.DBFields.BackColor = System.Drawing.SystemColors.Window
        Me.DBFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBFields.ItemHeight = 16
        Me.DBFields.Location = New System.Drawing.Point(12, 10)
        Me.DBFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DBFields.Name = "DBFields"
        Me.DBFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.DBFields.Size = New System.Drawing.Size(160, 356)
        Me.DBFields.TabIndex = 0
        '
        'FormUpperLower
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(484, 412)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.Acronyms)
        Me.Controls.Add(Me.Choices)
        Me.Controls.Add(Me.DBFields)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormUpperLower"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Job Wizard - Upper/Lower"
        Me.Acronyms.ResumeLayout(False)
        Me.Choices.ResumeLayout(False)
        Me.fraRuleCaps.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
