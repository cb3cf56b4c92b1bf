<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormGenderize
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
	Public WithEvents lblColumnToGenderize As System.Windows.Forms.Label
	Public WithEvents cmbColumnToGenderize As System.Windows.Forms.ComboBox
	Public WithEvents lblColumnUpdated As System.Windows.Forms.Label
	Public WithEvents txtColumnUpdated As System.Windows.Forms.TextBox
	Public WithEvents lblMasculine As System.Windows.Forms.Label
	Public WithEvents txtMasculine As System.Windows.Forms.TextBox
	Public WithEvents lblFeminine As System.Windows.Forms.Label
	Public WithEvents txtFeminine As System.Windows.Forms.TextBox
	Public WithEvents lblAndrogynous As System.Windows.Forms.Label
	Public WithEvents txtAndrogynous As System.Windows.Forms.TextBox
	Public WithEvents lblNoMatch As System.Windows.Forms.Label
	Public WithEvents txtNoMatch As System.Windows.Forms.TextBox
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblColumnToGenderize = New System.Windows.Forms.Label()
		Me.cmbColumnToGenderize = New System.Windows.Forms.ComboBox()
		Me.lblColumnUpdated = New System.Windows.Forms.Label()
		Me.txtColumnUpdated = New System.Windows.Forms.TextBox()
		Me.lblMasculine = New System.Windows.Forms.Label()
		Me.txtMasculine = New System.Windows.Forms.TextBox()
		Me.lblFeminine = New System.Windows.Forms.Label()
		Me.txtFeminine = New System.Windows.Forms.TextBox()
		Me.lblAndrogynous = New System.Windows.Forms.Label()
		Me.txtAndrogynous = New System.Windows.Forms.TextBox()
		Me.lblNoMatch = New System.Windows.Forms.Label()
		Me.txtNoMatch = New System.Windows.Forms.TextBox()
		Me.cmdBack = New System.Windows.Forms.Button()
		Me.cmdNext = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblColumnToGenderize
		'
		Me.lblColumnToGenderize.Location = New System.Drawing.Point(30, 20)
		Me.lblColumnToGenderize.Size = New System.Drawing.Size(200, 21)
		Me.lblColumnToGenderize.Name = "lblColumnToGenderize"
		Me.lblColumnToGenderize.TabIndex = 0
		Me.lblColumnToGenderize.Text = "Name field to genderize"
		'
		'cmbColumnToGenderize
		'
		Me.cmbColumnToGenderize.Location = New System.Drawing.Point(240, 20)
		Me.cmbColumnToGenderize.Size = New System.Drawing.Size(210, 23)
		Me.cmbColumnToGenderize.Name = "cmbColumnToGenderize"
		Me.cmbColumnToGenderize.TabIndex = 1
		'
		'lblColumnUpdated
		'
		Me.lblColumnUpdated.Location = New System.Drawing.Point(30, 52)
		Me.lblColumnUpdated.Size = New System.Drawing.Size(200, 21)
		Me.lblColumnUpdated.Name = "lblColumnUpdated"
		Me.lblColumnUpdated.TabIndex = 2
		Me.lblColumnUpdated.Text = "Field to write the gender to"
		'
		'txtColumnUpdated
		'
		Me.txtColumnUpdated.Location = New System.Drawing.Point(240, 52)
		Me.txtColumnUpdated.Size = New System.Drawing.Size(210, 23)
		Me.txtColumnUpdated.Name = "txtColumnUpdated"
		Me.txtColumnUpdated.TabIndex = 3
		'
		'lblMasculine
		'
		Me.lblMasculine.Location = New System.Drawing.Point(30, 84)
		Me.lblMasculine.Size = New System.Drawing.Size(200, 21)
		Me.lblMasculine.Name = "lblMasculine"
		Me.lblMasculine.TabIndex = 4
		Me.lblMasculine.Text = "Masculine value"
		'
		'txtMasculine
		'
		Me.txtMasculine.Location = New System.Drawing.Point(240, 84)
		Me.txtMasculine.Size = New System.Drawing.Size(210, 23)
		Me.txtMasculine.Name = "txtMasculine"
		Me.txtMasculine.TabIndex = 5
		'
		'lblFeminine
		'
		Me.lblFeminine.Location = New System.Drawing.Point(30, 116)
		Me.lblFeminine.Size = New System.Drawing.Size(200, 21)
		Me.lblFeminine.Name = "lblFeminine"
		Me.lblFeminine.TabIndex = 6
		Me.lblFeminine.Text = "Feminine value"
		'
		'txtFeminine
		'
		Me.txtFeminine.Location = New System.Drawing.Point(240, 116)
		Me.txtFeminine.Size = New System.Drawing.Size(210, 23)
		Me.txtFeminine.Name = "txtFeminine"
		Me.txtFeminine.TabIndex = 7
		'
		'lblAndrogynous
		'
		Me.lblAndrogynous.Location = New System.Drawing.Point(30, 148)
		Me.lblAndrogynous.Size = New System.Drawing.Size(200, 21)
		Me.lblAndrogynous.Name = "lblAndrogynous"
		Me.lblAndrogynous.TabIndex = 8
		Me.lblAndrogynous.Text = "Androgynous value"
		'
		'txtAndrogynous
		'
		Me.txtAndrogynous.Location = New System.Drawing.Point(240, 148)
		Me.txtAndrogynous.Size = New System.Drawing.Size(210, 23)
		Me.txtAndrogynous.Name = "txtAndrogynous"
		Me.txtAndrogynous.TabIndex = 9
		'
		'lblNoMatch
		'
		Me.lblNoMatch.Location = New System.Drawing.Point(30, 180)
		Me.lblNoMatch.Size = New System.Drawing.Size(200, 21)
		Me.lblNoMatch.Name = "lblNoMatch"
		Me.lblNoMatch.TabIndex = 10
		Me.lblNoMatch.Text = "No match value"
		'
		'txtNoMatch
		'
		Me.txtNoMatch.Location = New System.Drawing.Point(240, 180)
		Me.txtNoMatch.Size = New System.Drawing.Size(210, 23)
		Me.txtNoMatch.Name = "txtNoMatch"
		Me.txtNoMatch.TabIndex = 11
		'
		'cmdBack
		'
		Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdBack.ForeColor = System.Drawing.Color.White
		Me.cmdBack.Location = New System.Drawing.Point(208, 375)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.Size = New System.Drawing.Size(85, 31)
		Me.cmdBack.TabIndex = 12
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
		Me.cmdNext.TabIndex = 13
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
		Me.cmdCancel.TabIndex = 14
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'FormGenderize
		'
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(484, 411)
		Me.Controls.Add(Me.lblColumnToGenderize)
		Me.Controls.Add(Me.cmbColumnToGenderize)
		Me.Controls.Add(Me.lblColumnUpdated)
		Me.Controls.Add(Me.txtColumnUpdated)
		Me.Controls.Add(Me.lblMasculine)
		Me.Controls.Add(Me.txtMasculine)
		Me.Controls.Add(Me.lblFeminine)
		Me.Controls.Add(Me.txtFeminine)
		Me.Controls.Add(Me.lblAndrogynous)
		Me.Controls.Add(Me.txtAndrogynous)
		Me.Controls.Add(Me.lblNoMatch)
		Me.Controls.Add(Me.txtNoMatch)
		Me.Controls.Add(Me.cmdBack)
		Me.Controls.Add(Me.cmdNext)
		Me.Controls.Add(Me.cmdCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormGenderize"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Genderize"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
