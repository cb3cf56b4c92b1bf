<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUpperLower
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
	Public WithEvents chkRemoveAccents As System.Windows.Forms.CheckBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents Next_Renamed As System.Windows.Forms.Button
    Public WithEvents Previous As System.Windows.Forms.Button
    Public WithEvents spaceInPostalCode As System.Windows.Forms.CheckBox
    Public WithEvents LengthenAcronyms As System.Windows.Forms.RadioButton
    Public WithEvents shortenAcronyms As System.Windows.Forms.RadioButton
    Public WithEvents IgnoreAcronyms As System.Windows.Forms.RadioButton
    Public WithEvents Acronyms As System.Windows.Forms.GroupBox
    Public WithEvents FrenchMode As System.Windows.Forms.CheckBox
    Public WithEvents Business As System.Windows.Forms.RadioButton
    Public WithEvents Person As System.Windows.Forms.RadioButton
    Public WithEvents fraRuleCaps As System.Windows.Forms.Panel
	Public WithEvents CaseAcronyms As System.Windows.Forms.CheckBox
	Public WithEvents addressCase As System.Windows.Forms.CheckBox
	Public WithEvents DoubleCap As System.Windows.Forms.RadioButton
	Public WithEvents CapitalizeFirst As System.Windows.Forms.RadioButton
	Public WithEvents AllLowerCase As System.Windows.Forms.RadioButton
	Public WithEvents AllUpperCase As System.Windows.Forms.RadioButton
	Public WithEvents Choices As System.Windows.Forms.GroupBox
    Public WithEvents DBFields As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormUpperLower))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrenchMode = New System.Windows.Forms.CheckBox()
        Me.chkRemoveAccents = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Next_Renamed = New System.Windows.Forms.Button()
        Me.Previous = New System.Windows.Forms.Button()
        Me.spaceInPostalCode = New System.Windows.Forms.CheckBox()
        Me.Acronyms = New System.Windows.Forms.GroupBox()
        Me.LengthenAcronyms = New System.Windows.Forms.RadioButton()
        Me.shortenAcronyms = New System.Windows.Forms.RadioButton()
        Me.IgnoreAcronyms = New System.Windows.Forms.RadioButton()
        Me.Choices = New System.Windows.Forms.GroupBox()
        Me.fraRuleCaps = New System.Windows.Forms.Panel()
        Me.Business = New System.Windows.Forms.RadioButton()
        Me.Person = New System.Windows.Forms.RadioButton()
        Me.CaseAcronyms = New System.Windows.Forms.CheckBox()
        Me.addressCase = New System.Windows.Forms.CheckBox()
        Me.DoubleCap = New System.Windows.Forms.RadioButton()
        Me.CapitalizeFirst = New System.Windows.Forms.RadioButton()
        Me.AllLowerCase = New System.Windows.Forms.RadioButton()
        Me.AllUpperCase = New System.Windows.Forms.RadioButton()
        Me.DBFields = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Acronyms.SuspendLayout()
        Me.Choices.SuspendLayout()
        Me.fraRuleCaps.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrenchMode
        '
        Me.FrenchMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FrenchMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrenchMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrenchMode.Location = New System.Drawing.Point(9, 297)
        Me.FrenchMode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrenchMode.Name = "FrenchMode"
        Me.FrenchMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrenchMode.Size = New System.Drawing.Size(277, 21)
        Me.FrenchMode.TabIndex = 11
        Me.FrenchMode.Text = "Force French Capitilization"
        Me.ToolTip1.SetToolTip(Me.FrenchMode, "This forces all articles to lower case.")
        Me.FrenchMode.UseVisualStyleBackColor = False
        '
        'chkRemoveAccents
        '
        Me.chkRemoveAccents.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkRemoveAccents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRemoveAccents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRemoveAccents.Location = New System.Drawing.Point(243, 467)
        Me.chkRemoveAccents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkRemoveAccents.Name = "chkRemoveAccents"
        Me.chkRemoveAccents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRemoveAccents.Size = New System.Drawing.Size(289, 21)
        Me.chkRemoveAccents.TabIndex = 20
        Me.chkRemoveAccents.Text = "Remove accents"
        Me.chkRemoveAccents.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(69, 44)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(94, 31)
        Me.cmdCancel.TabIndex = 19
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Next_Renamed
        '
        Me.Next_Renamed.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.Next_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Next_Renamed.ForeColor = System.Drawing.Color.White
        Me.Next_Renamed.Location = New System.Drawing.Point(125, 4)
        Me.Next_Renamed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Next_Renamed.Name = "Next_Renamed"
        Me.Next_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Next_Renamed.Size = New System.Drawing.Size(94, 31)
        Me.Next_Renamed.TabIndex = 18
        Me.Next_Renamed.Text = "Next >"
        Me.Next_Renamed.UseVisualStyleBackColor = False
        '
        'Previous
        '
        Me.Previous.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.Previous.Cursor = System.Windows.Forms.Cursors.Default
        Me.Previous.ForeColor = System.Drawing.Color.White
        Me.Previous.Location = New System.Drawing.Point(3, 4)
        Me.Previous.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Previous.Name = "Previous"
        Me.Previous.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Previous.Size = New System.Drawing.Size(94, 31)
        Me.Previous.TabIndex = 17
        Me.Previous.Text = "< Back"
        Me.Previous.UseVisualStyleBackColor = False
        '
        'spaceInPostalCode
        '
        Me.spaceInPostalCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.spaceInPostalCode.Checked = True
        Me.spaceInPostalCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.spaceInPostalCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.spaceInPostalCode.Enabled = False
        Me.spaceInPostalCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.spaceInPostalCode.Location = New System.Drawing.Point(243, 486)
        Me.spaceInPostalCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.spaceInPostalCode.Name = "spaceInPostalCode"
        Me.spaceInPostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spaceInPostalCode.Size = New System.Drawing.Size(289, 21)
        Me.spaceInPostalCode.TabIndex = 16
        Me.spaceInPostalCode.Text = "Place Space in Postal Code (OM)"
        Me.spaceInPostalCode.UseVisualStyleBackColor = False
        '
        'Acronyms
        '
        Me.Acronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Acronyms.Controls.Add(Me.LengthenAcronyms)
        Me.Acronyms.Controls.Add(Me.shortenAcronyms)
        Me.Acronyms.Controls.Add(Me.IgnoreAcronyms)
        Me.Acronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Acronyms.Location = New System.Drawing.Point(243, 336)
        Me.Acronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Acronyms.Name = "Acronyms"
        Me.Acronyms.Padding = New System.Windows.Forms.Padding(0)
        Me.Acronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Acronyms.Size = New System.Drawing.Size(289, 121)
        Me.Acronyms.TabIndex = 12
        Me.Acronyms.TabStop = False
        Me.Acronyms.Text = "Acronyms"
        '
        'LengthenAcronyms
        '
        Me.LengthenAcronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.LengthenAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.LengthenAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LengthenAcronyms.Location = New System.Drawing.Point(9, 86)
        Me.LengthenAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LengthenAcronyms.Name = "LengthenAcronyms"
        Me.LengthenAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LengthenAcronyms.Size = New System.Drawing.Size(188, 33)
        Me.LengthenAcronyms.TabIndex = 15
        Me.LengthenAcronyms.TabStop = True
        Me.LengthenAcronyms.Text = "Lengthen Acronyms"
        Me.LengthenAcronyms.UseVisualStyleBackColor = False
        '
        'shortenAcronyms
        '
        Me.shortenAcronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.shortenAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.shortenAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.shortenAcronyms.Location = New System.Drawing.Point(9, 53)
        Me.shortenAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.shortenAcronyms.Name = "shortenAcronyms"
        Me.shortenAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.shortenAcronyms.Size = New System.Drawing.Size(188, 33)
        Me.shortenAcronyms.TabIndex = 14
        Me.shortenAcronyms.TabStop = True
        Me.shortenAcronyms.Text = "Shorten Acronyms"
        Me.shortenAcronyms.UseVisualStyleBackColor = False
        '
        'IgnoreAcronyms
        '
        Me.IgnoreAcronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.IgnoreAcronyms.Checked = True
        Me.IgnoreAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.IgnoreAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IgnoreAcronyms.Location = New System.Drawing.Point(9, 20)
        Me.IgnoreAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.IgnoreAcronyms.Name = "IgnoreAcronyms"
        Me.IgnoreAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IgnoreAcronyms.Size = New System.Drawing.Size(188, 33)
        Me.IgnoreAcronyms.TabIndex = 13
        Me.IgnoreAcronyms.TabStop = True
        Me.IgnoreAcronyms.Text = "Ignore Acronyms"
        Me.IgnoreAcronyms.UseVisualStyleBackColor = False
        '
        'Choices
        '
        Me.Choices.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Choices.Controls.Add(Me.FrenchMode)
        Me.Choices.Controls.Add(Me.fraRuleCaps)
        Me.Choices.Controls.Add(Me.CaseAcronyms)
        Me.Choices.Controls.Add(Me.addressCase)
        Me.Choices.Controls.Add(Me.DoubleCap)
        Me.Choices.Controls.Add(Me.CapitalizeFirst)
        Me.Choices.Controls.Add(Me.AllLowerCase)
        Me.Choices.Controls.Add(Me.AllUpperCase)
        Me.Choices.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Choices.Location = New System.Drawing.Point(243, 10)
        Me.Choices.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Choices.Name = "Choices"
        Me.Choices.Padding = New System.Windows.Forms.Padding(0)
        Me.Choices.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Choices.Size = New System.Drawing.Size(289, 320)
        Me.Choices.TabIndex = 1
        Me.Choices.TabStop = False
        Me.Choices.Text = "Choices"
        '
        'fraRuleCaps
        '
        Me.fraRuleCaps.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraRuleCaps.Controls.Add(Me.Business)
        Me.fraRuleCaps.Controls.Add(Me.Person)
        Me.fraRuleCaps.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraRuleCaps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRuleCaps.Location = New System.Drawing.Point(28, 162)
        Me.fraRuleCaps.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraRuleCaps.Name = "fraRuleCaps"
        Me.fraRuleCaps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraRuleCaps.Size = New System.Drawing.Size(242, 60)
        Me.fraRuleCaps.TabIndex = 6
        '
        'Business
        '
        Me.Business.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Business.Cursor = System.Windows.Forms.Cursors.Default
        Me.Business.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Business.Location = New System.Drawing.Point(3, 4)
        Me.Business.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Business.Name = "Business"
        Me.Business.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Business.Size = New System.Drawing.Size(236, 21)
        Me.Business.TabIndex = 7
        Me.Business.TabStop = True
        Me.Business.Text = "Business Rules"
        Me.Business.UseVisualStyleBackColor = False
        '
        'Person
        '
        Me.Person.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Person.Checked = True
        Me.Person.Cursor = System.Windows.Forms.Cursors.Default
        Me.Person.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Person.Location = New System.Drawing.Point(3, 29)
        Me.Person.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Person.Name = "Person"
        Me.Person.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Person.Size = New System.Drawing.Size(236, 21)
        Me.Person.TabIndex = 8
        Me.Person.TabStop = True
        Me.Person.Text = "Person Rules"
        Me.Person.UseVisualStyleBackColor = False
        '
        'CaseAcronyms
        '
        Me.CaseAcronyms.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CaseAcronyms.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaseAcronyms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CaseAcronyms.Location = New System.Drawing.Point(9, 258)
        Me.CaseAcronyms.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CaseAcronyms.Name = "CaseAcronyms"
        Me.CaseAcronyms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaseAcronyms.Size = New System.Drawing.Size(277, 40)
        Me.CaseAcronyms.TabIndex = 10
        Me.CaseAcronyms.Text = "Use Casing from Acronym Database"
        Me.CaseAcronyms.UseVisualStyleBackColor = False
        '
        'addressCase
        '
        Me.addressCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.addressCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.addressCase.Enabled = False
        Me.addressCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addressCase.Location = New System.Drawing.Point(9, 219)
        Me.addressCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.addressCase.Name = "addressCase"
        Me.addressCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addressCase.Size = New System.Drawing.Size(277, 41)
        Me.addressCase.TabIndex = 9
        Me.addressCase.Text = "Apply Address casing rules to address fields"
        Me.addressCase.UseVisualStyleBackColor = False
        '
        'DoubleCap
        '
        Me.DoubleCap.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.DoubleCap.Checked = True
        Me.DoubleCap.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleCap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DoubleCap.Location = New System.Drawing.Point(9, 108)
        Me.DoubleCap.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DoubleCap.Name = "DoubleCap"
        Me.DoubleCap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DoubleCap.Size = New System.Drawing.Size(277, 46)
        Me.DoubleCap.TabIndex = 5
        Me.DoubleCap.TabStop = True
        Me.DoubleCap.Text = "Double Capitalization   (ex. MacGyver)"
        Me.DoubleCap.UseVisualStyleBackColor = False
        '
        'CapitalizeFirst
        '
        Me.CapitalizeFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CapitalizeFirst.Cursor = System.Windows.Forms.Cursors.Default
        Me.CapitalizeFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CapitalizeFirst.Location = New System.Drawing.Point(9, 79)
        Me.CapitalizeFirst.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CapitalizeFirst.Name = "CapitalizeFirst"
        Me.CapitalizeFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CapitalizeFirst.Size = New System.Drawing.Size(277, 31)
        Me.CapitalizeFirst.TabIndex = 4
        Me.CapitalizeFirst.TabStop = True
        Me.CapitalizeFirst.Text = "Capitalize First"
        Me.CapitalizeFirst.UseVisualStyleBackColor = False
        '
        'AllLowerCase
        '
        Me.AllLowerCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AllLowerCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.AllLowerCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AllLowerCase.Location = New System.Drawing.Point(9, 49)
        Me.AllLowerCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AllLowerCase.Name = "AllLowerCase"
        Me.AllLowerCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AllLowerCase.Size = New System.Drawing.Size(277, 31)
        Me.AllLowerCase.TabIndex = 3
        Me.AllLowerCase.TabStop = True
        Me.AllLowerCase.Text = "All Lower Case"
        Me.AllLowerCase.UseVisualStyleBackColor = False
        '
        'AllUpperCase
        '
        Me.AllUpperCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AllUpperCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.AllUpperCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AllUpperCase.Location = New System.Drawing.Point(9, 20)
        Me.AllUpperCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AllUpperCase.Name = "AllUpperCase"
        Me.AllUpperCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AllUpperCase.Size = New System.Drawing.Size(277, 31)
        Me.AllUpperCase.TabIndex = 2
        Me.AllUpperCase.TabStop = True
        Me.AllUpperCase.Text = "All Upper Case"
        Me.AllUpperCase.UseVisualStyleBackColor = False
        '
        'DBFields
        '
        Me.DBFields.BackColor = System.Drawing.SystemColors.Window
        Me.DBFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBFields.ItemHeight = 16
        Me.DBFields.Location = New System.Drawing.Point(9, 20)
        Me.DBFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DBFields.Name = "DBFields"
        Me.DBFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.DBFields.Size = New System.Drawing.Size(224, 404)
        Me.DBFields.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Previous)
        Me.Panel1.Controls.Add(Me.Next_Renamed)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(9, 431)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(224, 79)
        Me.Panel1.TabIndex = 21
        '
        'FormUpperLower
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(544, 514)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkRemoveAccents)
        Me.Controls.Add(Me.spaceInPostalCode)
        Me.Controls.Add(Me.Acronyms)
        Me.Controls.Add(Me.Choices)
        Me.Controls.Add(Me.DBFields)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormUpperLower"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard - Field Formatting"
        Me.Acronyms.ResumeLayout(False)
        Me.Choices.ResumeLayout(False)
        Me.fraRuleCaps.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
