<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormFieldFormatting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkAcronyms As System.Windows.Forms.CheckBox
    Public WithEvents optUpperCase As System.Windows.Forms.RadioButton
    Public WithEvents optLowerCase As System.Windows.Forms.RadioButton
    Public WithEvents optFirstCapital As System.Windows.Forms.RadioButton
    Public WithEvents optRuleCapital As System.Windows.Forms.RadioButton
    Public WithEvents chkAddressRules As System.Windows.Forms.CheckBox
    Public WithEvents chkCaseAcrony As System.Windows.Forms.CheckBox
    Public WithEvents optPerson As System.Windows.Forms.RadioButton
    Public WithEvents optBusiness As System.Windows.Forms.RadioButton
    Public WithEvents fraRuleCapOptions As System.Windows.Forms.Panel
    Public WithEvents chkFrenchMode As System.Windows.Forms.CheckBox
    Public WithEvents FrameCasing As System.Windows.Forms.GroupBox
    Public WithEvents chkCaseRecord As System.Windows.Forms.CheckBox
    Public WithEvents chkReplaceAccents As System.Windows.Forms.CheckBox
    Public WithEvents optLenAcrony As System.Windows.Forms.RadioButton
    Public WithEvents optShortenAcrony As System.Windows.Forms.RadioButton
    Public WithEvents framAcronyms As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents DBFields As System.Windows.Forms.ListBox
    Public WithEvents chkSpacePC As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.chkFrenchMode = New System.Windows.Forms.CheckBox()
        Me.chkAcronyms = New System.Windows.Forms.CheckBox()
        Me.FrameCasing = New System.Windows.Forms.GroupBox()
        Me.optUpperCase = New System.Windows.Forms.RadioButton()
        Me.optLowerCase = New System.Windows.Forms.RadioButton()
        Me.optFirstCapital = New System.Windows.Forms.RadioButton()
        Me.optRuleCapital = New System.Windows.Forms.RadioButton()
        Me.chkAddressRules = New System.Windows.Forms.CheckBox()
        Me.chkCaseAcrony = New System.Windows.Forms.CheckBox()
        Me.fraRuleCapOptions = New System.Windows.Forms.Panel()
        Me.optPerson = New System.Windows.Forms.RadioButton()
        Me.optBusiness = New System.Windows.Forms.RadioButton()
        Me.chkCaseRecord = New System.Windows.Forms.CheckBox()
        Me.chkReplaceAccents = New System.Windows.Forms.CheckBox()
        Me.framAcronyms = New System.Windows.Forms.GroupBox()
        Me.optLenAcrony = New System.Windows.Forms.RadioButton()
        Me.optShortenAcrony = New System.Windows.Forms.RadioButton()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.DBFields = New System.Windows.Forms.ListBox()
        Me.chkSpacePC = New System.Windows.Forms.CheckBox()
        Me.FrameCasing.SuspendLayout()
        Me.fraRuleCapOptions.SuspendLayout()
        Me.framAcronyms.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkFrenchMode
        '
        Me.chkFrenchMode.BackColor = System.Drawing.Color.White
        Me.chkFrenchMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFrenchMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFrenchMode.Location = New System.Drawing.Point(19, 223)
        Me.chkFrenchMode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkFrenchMode.Name = "chkFrenchMode"
        Me.chkFrenchMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFrenchMode.Size = New System.Drawing.Size(197, 19)
        Me.chkFrenchMode.TabIndex = 10
        Me.chkFrenchMode.Text = "Force French Capitalization"
        Me.ToolTip1.SetToolTip(Me.chkFrenchMode, "This forces all articles to lower case.")
        Me.chkFrenchMode.UseVisualStyleBackColor = False
        '
        'chkAcronyms
        '
        Me.chkAcronyms.BackColor = System.Drawing.Color.White
        Me.chkAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAcronyms.Location = New System.Drawing.Point(271, 378)
        Me.chkAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAcronyms.Name = "chkAcronyms"
        Me.chkAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAcronyms.Size = New System.Drawing.Size(327, 20)
        Me.chkAcronyms.TabIndex = 20
        Me.chkAcronyms.Text = "Replace Acronyms"
        Me.chkAcronyms.UseVisualStyleBackColor = False
        '
        'FrameCasing
        '
        Me.FrameCasing.BackColor = System.Drawing.Color.White
        Me.FrameCasing.Controls.Add(Me.optUpperCase)
        Me.FrameCasing.Controls.Add(Me.optLowerCase)
        Me.FrameCasing.Controls.Add(Me.optFirstCapital)
        Me.FrameCasing.Controls.Add(Me.optRuleCapital)
        Me.FrameCasing.Controls.Add(Me.chkAddressRules)
        Me.FrameCasing.Controls.Add(Me.chkCaseAcrony)
        Me.FrameCasing.Controls.Add(Me.fraRuleCapOptions)
        Me.FrameCasing.Controls.Add(Me.chkFrenchMode)
        Me.FrameCasing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameCasing.Location = New System.Drawing.Point(280, 29)
        Me.FrameCasing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameCasing.Name = "FrameCasing"
        Me.FrameCasing.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameCasing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameCasing.Size = New System.Drawing.Size(318, 341)
        Me.FrameCasing.TabIndex = 9
        Me.FrameCasing.TabStop = False
        Me.FrameCasing.Text = "Casing Options"
        '
        'optUpperCase
        '
        Me.optUpperCase.BackColor = System.Drawing.Color.White
        Me.optUpperCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUpperCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUpperCase.Location = New System.Drawing.Point(19, 20)
        Me.optUpperCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optUpperCase.Name = "optUpperCase"
        Me.optUpperCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUpperCase.Size = New System.Drawing.Size(290, 20)
        Me.optUpperCase.TabIndex = 19
        Me.optUpperCase.TabStop = True
        Me.optUpperCase.Text = "All Upper Case"
        Me.optUpperCase.UseVisualStyleBackColor = False
        '
        'optLowerCase
        '
        Me.optLowerCase.BackColor = System.Drawing.Color.White
        Me.optLowerCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLowerCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLowerCase.Location = New System.Drawing.Point(19, 48)
        Me.optLowerCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optLowerCase.Name = "optLowerCase"
        Me.optLowerCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLowerCase.Size = New System.Drawing.Size(290, 20)
        Me.optLowerCase.TabIndex = 18
        Me.optLowerCase.TabStop = True
        Me.optLowerCase.Text = "All Lower Case"
        Me.optLowerCase.UseVisualStyleBackColor = False
        '
        'optFirstCapital
        '
        Me.optFirstCapital.BackColor = System.Drawing.Color.White
        Me.optFirstCapital.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFirstCapital.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFirstCapital.Location = New System.Drawing.Point(19, 76)
        Me.optFirstCapital.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optFirstCapital.Name = "optFirstCapital"
        Me.optFirstCapital.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFirstCapital.Size = New System.Drawing.Size(290, 20)
        Me.optFirstCapital.TabIndex = 17
        Me.optFirstCapital.TabStop = True
        Me.optFirstCapital.Text = "Capitalize First"
        Me.optFirstCapital.UseVisualStyleBackColor = False
        '
        'optRuleCapital
        '
        Me.optRuleCapital.BackColor = System.Drawing.Color.White
        Me.optRuleCapital.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRuleCapital.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRuleCapital.Location = New System.Drawing.Point(19, 96)
        Me.optRuleCapital.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optRuleCapital.Name = "optRuleCapital"
        Me.optRuleCapital.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRuleCapital.Size = New System.Drawing.Size(296, 49)
        Me.optRuleCapital.TabIndex = 16
        Me.optRuleCapital.TabStop = True
        Me.optRuleCapital.Text = "Rule Capitalization (ex:MacGyver, FS Limited)"
        Me.optRuleCapital.UseVisualStyleBackColor = False
        '
        'chkAddressRules
        '
        Me.chkAddressRules.BackColor = System.Drawing.Color.White
        Me.chkAddressRules.Checked = True
        Me.chkAddressRules.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddressRules.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddressRules.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddressRules.Location = New System.Drawing.Point(19, 292)
        Me.chkAddressRules.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddressRules.Name = "chkAddressRules"
        Me.chkAddressRules.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddressRules.Size = New System.Drawing.Size(290, 38)
        Me.chkAddressRules.TabIndex = 15
        Me.chkAddressRules.Text = "Apply Address casing rules to Address fields"
        Me.chkAddressRules.UseVisualStyleBackColor = False
        '
        'chkCaseAcrony
        '
        Me.chkCaseAcrony.BackColor = System.Drawing.Color.White
        Me.chkCaseAcrony.Checked = True
        Me.chkCaseAcrony.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCaseAcrony.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCaseAcrony.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCaseAcrony.Location = New System.Drawing.Point(19, 242)
        Me.chkCaseAcrony.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCaseAcrony.Name = "chkCaseAcrony"
        Me.chkCaseAcrony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCaseAcrony.Size = New System.Drawing.Size(290, 42)
        Me.chkCaseAcrony.TabIndex = 14
        Me.chkCaseAcrony.Text = "Use Casing from Acronyms Database"
        Me.chkCaseAcrony.UseVisualStyleBackColor = False
        '
        'fraRuleCapOptions
        '
        Me.fraRuleCapOptions.BackColor = System.Drawing.Color.White
        Me.fraRuleCapOptions.Controls.Add(Me.optPerson)
        Me.fraRuleCapOptions.Controls.Add(Me.optBusiness)
        Me.fraRuleCapOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraRuleCapOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRuleCapOptions.Location = New System.Drawing.Point(37, 153)
        Me.fraRuleCapOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraRuleCapOptions.Name = "fraRuleCapOptions"
        Me.fraRuleCapOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraRuleCapOptions.Size = New System.Drawing.Size(272, 62)
        Me.fraRuleCapOptions.TabIndex = 11
        '
        'optPerson
        '
        Me.optPerson.BackColor = System.Drawing.Color.White
        Me.optPerson.Checked = True
        Me.optPerson.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPerson.Enabled = False
        Me.optPerson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPerson.Location = New System.Drawing.Point(3, 34)
        Me.optPerson.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optPerson.Name = "optPerson"
        Me.optPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPerson.Size = New System.Drawing.Size(225, 20)
        Me.optPerson.TabIndex = 13
        Me.optPerson.TabStop = True
        Me.optPerson.Text = "Person Rules"
        Me.optPerson.UseVisualStyleBackColor = False
        '
        'optBusiness
        '
        Me.optBusiness.BackColor = System.Drawing.Color.White
        Me.optBusiness.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBusiness.Enabled = False
        Me.optBusiness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBusiness.Location = New System.Drawing.Point(3, 4)
        Me.optBusiness.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optBusiness.Name = "optBusiness"
        Me.optBusiness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBusiness.Size = New System.Drawing.Size(197, 20)
        Me.optBusiness.TabIndex = 12
        Me.optBusiness.TabStop = True
        Me.optBusiness.Text = "Business Rules"
        Me.optBusiness.UseVisualStyleBackColor = False
        '
        'chkCaseRecord
        '
        Me.chkCaseRecord.BackColor = System.Drawing.Color.White
        Me.chkCaseRecord.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCaseRecord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCaseRecord.Location = New System.Drawing.Point(271, 10)
        Me.chkCaseRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCaseRecord.Name = "chkCaseRecord"
        Me.chkCaseRecord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCaseRecord.Size = New System.Drawing.Size(327, 20)
        Me.chkCaseRecord.TabIndex = 8
        Me.chkCaseRecord.Text = "Change field casing"
        Me.chkCaseRecord.UseVisualStyleBackColor = False
        '
        'chkReplaceAccents
        '
        Me.chkReplaceAccents.BackColor = System.Drawing.Color.White
        Me.chkReplaceAccents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplaceAccents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReplaceAccents.Location = New System.Drawing.Point(271, 485)
        Me.chkReplaceAccents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkReplaceAccents.Name = "chkReplaceAccents"
        Me.chkReplaceAccents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplaceAccents.Size = New System.Drawing.Size(327, 20)
        Me.chkReplaceAccents.TabIndex = 7
        Me.chkReplaceAccents.Text = "Remove accents"
        Me.chkReplaceAccents.UseVisualStyleBackColor = False
        '
        'framAcronyms
        '
        Me.framAcronyms.BackColor = System.Drawing.Color.White
        Me.framAcronyms.Controls.Add(Me.optLenAcrony)
        Me.framAcronyms.Controls.Add(Me.optShortenAcrony)
        Me.framAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framAcronyms.Location = New System.Drawing.Point(285, 397)
        Me.framAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.framAcronyms.Name = "framAcronyms"
        Me.framAcronyms.Padding = New System.Windows.Forms.Padding(0)
        Me.framAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framAcronyms.Size = New System.Drawing.Size(322, 80)
        Me.framAcronyms.TabIndex = 4
        Me.framAcronyms.TabStop = False
        Me.framAcronyms.Text = "Acronyms"
        '
        'optLenAcrony
        '
        Me.optLenAcrony.BackColor = System.Drawing.Color.White
        Me.optLenAcrony.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLenAcrony.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLenAcrony.Location = New System.Drawing.Point(9, 49)
        Me.optLenAcrony.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optLenAcrony.Name = "optLenAcrony"
        Me.optLenAcrony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLenAcrony.Size = New System.Drawing.Size(309, 20)
        Me.optLenAcrony.TabIndex = 6
        Me.optLenAcrony.TabStop = True
        Me.optLenAcrony.Text = "Lengthen Acronyms"
        Me.optLenAcrony.UseVisualStyleBackColor = False
        '
        'optShortenAcrony
        '
        Me.optShortenAcrony.BackColor = System.Drawing.Color.White
        Me.optShortenAcrony.Cursor = System.Windows.Forms.Cursors.Default
        Me.optShortenAcrony.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optShortenAcrony.Location = New System.Drawing.Point(9, 20)
        Me.optShortenAcrony.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optShortenAcrony.Name = "optShortenAcrony"
        Me.optShortenAcrony.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optShortenAcrony.Size = New System.Drawing.Size(309, 20)
        Me.optShortenAcrony.TabIndex = 5
        Me.optShortenAcrony.TabStop = True
        Me.optShortenAcrony.Text = "Shorten to Acronyms"
        Me.optShortenAcrony.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(140, 512)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(122, 31)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(9, 512)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(122, 31)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'DBFields
        '
        Me.DBFields.BackColor = System.Drawing.Color.White
        Me.DBFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBFields.ItemHeight = 16
        Me.DBFields.Location = New System.Drawing.Point(9, 10)
        Me.DBFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DBFields.Name = "DBFields"
        Me.DBFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.DBFields.Size = New System.Drawing.Size(252, 500)
        Me.DBFields.TabIndex = 0
        '
        'chkSpacePC
        '
        Me.chkSpacePC.BackColor = System.Drawing.Color.White
        Me.chkSpacePC.Checked = True
        Me.chkSpacePC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSpacePC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSpacePC.Enabled = False
        Me.chkSpacePC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSpacePC.Location = New System.Drawing.Point(271, 512)
        Me.chkSpacePC.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSpacePC.Name = "chkSpacePC"
        Me.chkSpacePC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSpacePC.Size = New System.Drawing.Size(327, 20)
        Me.chkSpacePC.TabIndex = 3
        Me.chkSpacePC.Text = "Place space in Postal Code (OM)"
        Me.chkSpacePC.UseVisualStyleBackColor = False
        '
        'FormFieldFormatting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(619, 550)
        Me.Controls.Add(Me.chkAcronyms)
        Me.Controls.Add(Me.FrameCasing)
        Me.Controls.Add(Me.chkCaseRecord)
        Me.Controls.Add(Me.chkReplaceAccents)
        Me.Controls.Add(Me.framAcronyms)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DBFields)
        Me.Controls.Add(Me.chkSpacePC)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFieldFormatting"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Field Formatting"
        Me.FrameCasing.ResumeLayout(False)
        Me.fraRuleCapOptions.ResumeLayout(False)
        Me.framAcronyms.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
