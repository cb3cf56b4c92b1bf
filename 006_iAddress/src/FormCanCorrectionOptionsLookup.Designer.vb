<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCanCorrectionOptionsLookup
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
    Public WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents optNoPreference As System.Windows.Forms.RadioButton
    Public WithEvents opt2Line As System.Windows.Forms.RadioButton
    Public WithEvents optForce1Line As System.Windows.Forms.RadioButton
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmbShortenCityName As System.Windows.Forms.ComboBox
    Public WithEvents chkMinSERPRural As System.Windows.Forms.CheckBox
    Public WithEvents chkLowerCase As System.Windows.Forms.CheckBox
    Public WithEvents chkUseAccents As System.Windows.Forms.CheckBox
    Public WithEvents chkWesternStyle As System.Windows.Forms.CheckBox
    Public WithEvents chkShortenStreet As System.Windows.Forms.CheckBox
    Public WithEvents chkUpdateValid As System.Windows.Forms.CheckBox
    Public WithEvents chkUpdateLVR As System.Windows.Forms.CheckBox
    Public WithEvents chkSpacePostalCode As System.Windows.Forms.CheckBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.chkMinSERPRural = New System.Windows.Forms.CheckBox()
        Me.chkLowerCase = New System.Windows.Forms.CheckBox()
        Me.chkUseAccents = New System.Windows.Forms.CheckBox()
        Me.chkWesternStyle = New System.Windows.Forms.CheckBox()
        Me.chkShortenStreet = New System.Windows.Forms.CheckBox()
        Me.chkUpdateValid = New System.Windows.Forms.CheckBox()
        Me.chkStandardizeCity = New System.Windows.Forms.CheckBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.optNoPreference = New System.Windows.Forms.RadioButton()
        Me.opt2Line = New System.Windows.Forms.RadioButton()
        Me.optForce1Line = New System.Windows.Forms.RadioButton()
        Me.cmbShortenCityName = New System.Windows.Forms.ComboBox()
        Me.chkUpdateLVR = New System.Windows.Forms.CheckBox()
        Me.chkSpacePostalCode = New System.Windows.Forms.CheckBox()
        Me.Frame2.SuspendLayout
        Me.Frame1.SuspendLayout
        Me.Frame3.SuspendLayout
        Me.SuspendLayout
        '
        'cmbLanguage
        '
        Me.cmbLanguage.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLanguage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLanguage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLanguage.Location = New System.Drawing.Point(10, 25)
        Me.cmbLanguage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLanguage.Size = New System.Drawing.Size(167, 24)
        Me.cmbLanguage.TabIndex = 7
        Me.cmbLanguage.Text = "Automatic"
        Me.ToolTip1.SetToolTip(Me.cmbLanguage, "Select how language will be determined from this drop box")
        '
        'chkMinSERPRural
        '
        Me.chkMinSERPRural.BackColor = System.Drawing.Color.White
        Me.chkMinSERPRural.Checked = true
        Me.chkMinSERPRural.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMinSERPRural.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMinSERPRural.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMinSERPRural.Location = New System.Drawing.Point(9, 300)
        Me.chkMinSERPRural.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkMinSERPRural.Name = "chkMinSERPRural"
        Me.chkMinSERPRural.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMinSERPRural.Size = New System.Drawing.Size(337, 21)
        Me.chkMinSERPRural.TabIndex = 12
        Me.chkMinSERPRural.Text = "Minimum SERP Rural Standards"
        Me.ToolTip1.SetToolTip(Me.chkMinSERPRural, "Change to machineable format")
        Me.chkMinSERPRural.UseVisualStyleBackColor = false
        '
        'chkLowerCase
        '
        Me.chkLowerCase.BackColor = System.Drawing.Color.White
        Me.chkLowerCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLowerCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLowerCase.Location = New System.Drawing.Point(9, 126)
        Me.chkLowerCase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLowerCase.Name = "chkLowerCase"
        Me.chkLowerCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLowerCase.Size = New System.Drawing.Size(337, 21)
        Me.chkLowerCase.TabIndex = 10
        Me.chkLowerCase.Text = "Upper/Lower Case"
        Me.ToolTip1.SetToolTip(Me.chkLowerCase, "Turn this off for all upper case")
        Me.chkLowerCase.UseVisualStyleBackColor = false
        '
        'chkUseAccents
        '
        Me.chkUseAccents.BackColor = System.Drawing.Color.White
        Me.chkUseAccents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseAccents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseAccents.Location = New System.Drawing.Point(9, 155)
        Me.chkUseAccents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUseAccents.Name = "chkUseAccents"
        Me.chkUseAccents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseAccents.Size = New System.Drawing.Size(337, 21)
        Me.chkUseAccents.TabIndex = 1
        Me.chkUseAccents.Text = "Use Accents"
        Me.ToolTip1.SetToolTip(Me.chkUseAccents, "Enable use of French accents")
        Me.chkUseAccents.UseVisualStyleBackColor = false
        '
        'chkWesternStyle
        '
        Me.chkWesternStyle.BackColor = System.Drawing.Color.White
        Me.chkWesternStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWesternStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWesternStyle.Location = New System.Drawing.Point(9, 184)
        Me.chkWesternStyle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkWesternStyle.Name = "chkWesternStyle"
        Me.chkWesternStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWesternStyle.Size = New System.Drawing.Size(337, 21)
        Me.chkWesternStyle.TabIndex = 2
        Me.chkWesternStyle.Text = "Western Style"
        Me.ToolTip1.SetToolTip(Me.chkWesternStyle, "Change to machineable format")
        Me.chkWesternStyle.UseVisualStyleBackColor = false
        '
        'chkShortenStreet
        '
        Me.chkShortenStreet.BackColor = System.Drawing.Color.White
        Me.chkShortenStreet.Checked = true
        Me.chkShortenStreet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShortenStreet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShortenStreet.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkShortenStreet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShortenStreet.Location = New System.Drawing.Point(9, 213)
        Me.chkShortenStreet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkShortenStreet.Name = "chkShortenStreet"
        Me.chkShortenStreet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShortenStreet.Size = New System.Drawing.Size(337, 21)
        Me.chkShortenStreet.TabIndex = 3
        Me.chkShortenStreet.Text = "Shorten Address"
        Me.ToolTip1.SetToolTip(Me.chkShortenStreet, "Use abbreviated form of street types")
        Me.chkShortenStreet.UseVisualStyleBackColor = false
        '
        'chkUpdateValid
        '
        Me.chkUpdateValid.BackColor = System.Drawing.Color.White
        Me.chkUpdateValid.Checked = true
        Me.chkUpdateValid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdateValid.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdateValid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdateValid.Location = New System.Drawing.Point(9, 271)
        Me.chkUpdateValid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUpdateValid.Name = "chkUpdateValid"
        Me.chkUpdateValid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdateValid.Size = New System.Drawing.Size(337, 21)
        Me.chkUpdateValid.TabIndex = 4
        Me.chkUpdateValid.Text = "Update Valids"
        Me.ToolTip1.SetToolTip(Me.chkUpdateValid, "Apply correction to valid addresses")
        Me.chkUpdateValid.UseVisualStyleBackColor = false
        '
        'chkStandardizeCity
        '
        Me.chkStandardizeCity.BackColor = System.Drawing.Color.White
        Me.chkStandardizeCity.Checked = true
        Me.chkStandardizeCity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStandardizeCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStandardizeCity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStandardizeCity.Location = New System.Drawing.Point(9, 414)
        Me.chkStandardizeCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkStandardizeCity.Name = "chkStandardizeCity"
        Me.chkStandardizeCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStandardizeCity.Size = New System.Drawing.Size(337, 21)
        Me.chkStandardizeCity.TabIndex = 15
        Me.chkStandardizeCity.Text = "Standardize City"
        Me.ToolTip1.SetToolTip(Me.chkStandardizeCity, "Apply correction to valid addresses")
        Me.chkStandardizeCity.UseVisualStyleBackColor = false
        Me.chkStandardizeCity.UseWaitCursor = false
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.cmbLanguage)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(94, 477)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(188, 60)
        Me.Frame2.TabIndex = 11
        Me.Frame2.TabStop = false
        Me.Frame2.Text = "Language"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28,Byte),Integer), CType(CType(104,Byte),Integer), CType(CType(159,Byte),Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(195, 545)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(76, 31)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = false
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28,Byte),Integer), CType(CType(104,Byte),Integer), CType(CType(159,Byte),Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(104, 545)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(76, 31)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = false
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.chkStandardizeCity)
        Me.Frame1.Controls.Add(Me.Frame3)
        Me.Frame1.Controls.Add(Me.cmbShortenCityName)
        Me.Frame1.Controls.Add(Me.chkMinSERPRural)
        Me.Frame1.Controls.Add(Me.chkLowerCase)
        Me.Frame1.Controls.Add(Me.chkUseAccents)
        Me.Frame1.Controls.Add(Me.chkWesternStyle)
        Me.Frame1.Controls.Add(Me.chkShortenStreet)
        Me.Frame1.Controls.Add(Me.chkUpdateValid)
        Me.Frame1.Controls.Add(Me.chkUpdateLVR)
        Me.Frame1.Controls.Add(Me.chkSpacePostalCode)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 10)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(365, 459)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = false
        Me.Frame1.Text = "Formatting"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(6, 362)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 16)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "City Name Length"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me.optNoPreference)
        Me.Frame3.Controls.Add(Me.opt2Line)
        Me.Frame3.Controls.Add(Me.optForce1Line)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(9, 20)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(345, 88)
        Me.Frame3.TabIndex = 14
        Me.Frame3.TabStop = false
        Me.Frame3.Text = "Address Line Formatting"
        '
        'optNoPreference
        '
        Me.optNoPreference.BackColor = System.Drawing.Color.White
        Me.optNoPreference.Checked = true
        Me.optNoPreference.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNoPreference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNoPreference.Location = New System.Drawing.Point(9, 20)
        Me.optNoPreference.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNoPreference.Name = "optNoPreference"
        Me.optNoPreference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNoPreference.Size = New System.Drawing.Size(225, 21)
        Me.optNoPreference.TabIndex = 17
        Me.optNoPreference.TabStop = true
        Me.optNoPreference.Text = "No Preference"
        Me.optNoPreference.UseVisualStyleBackColor = false
        '
        'opt2Line
        '
        Me.opt2Line.BackColor = System.Drawing.Color.White
        Me.opt2Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt2Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt2Line.Location = New System.Drawing.Point(9, 41)
        Me.opt2Line.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.opt2Line.Name = "opt2Line"
        Me.opt2Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt2Line.Size = New System.Drawing.Size(225, 21)
        Me.opt2Line.TabIndex = 16
        Me.opt2Line.TabStop = true
        Me.opt2Line.Text = "Prefer 2 Line"
        Me.opt2Line.UseVisualStyleBackColor = false
        '
        'optForce1Line
        '
        Me.optForce1Line.BackColor = System.Drawing.Color.White
        Me.optForce1Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.optForce1Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optForce1Line.Location = New System.Drawing.Point(9, 62)
        Me.optForce1Line.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optForce1Line.Name = "optForce1Line"
        Me.optForce1Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optForce1Line.Size = New System.Drawing.Size(225, 21)
        Me.optForce1Line.TabIndex = 15
        Me.optForce1Line.TabStop = true
        Me.optForce1Line.Text = "Force 1 Line"
        Me.optForce1Line.UseVisualStyleBackColor = false
        '
        'cmbShortenCityName
        '
        Me.cmbShortenCityName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbShortenCityName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbShortenCityName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShortenCityName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbShortenCityName.Location = New System.Drawing.Point(9, 382)
        Me.cmbShortenCityName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbShortenCityName.Name = "cmbShortenCityName"
        Me.cmbShortenCityName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbShortenCityName.Size = New System.Drawing.Size(337, 24)
        Me.cmbShortenCityName.TabIndex = 13
        '
        'chkUpdateLVR
        '
        Me.chkUpdateLVR.BackColor = System.Drawing.Color.White
        Me.chkUpdateLVR.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUpdateLVR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUpdateLVR.Location = New System.Drawing.Point(9, 242)
        Me.chkUpdateLVR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUpdateLVR.Name = "chkUpdateLVR"
        Me.chkUpdateLVR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUpdateLVR.Size = New System.Drawing.Size(337, 21)
        Me.chkUpdateLVR.TabIndex = 5
        Me.chkUpdateLVR.Text = "Update LVR"
        Me.chkUpdateLVR.UseVisualStyleBackColor = false
        '
        'chkSpacePostalCode
        '
        Me.chkSpacePostalCode.BackColor = System.Drawing.Color.White
        Me.chkSpacePostalCode.Checked = true
        Me.chkSpacePostalCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSpacePostalCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSpacePostalCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSpacePostalCode.Location = New System.Drawing.Point(9, 329)
        Me.chkSpacePostalCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSpacePostalCode.Name = "chkSpacePostalCode"
        Me.chkSpacePostalCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSpacePostalCode.Size = New System.Drawing.Size(337, 21)
        Me.chkSpacePostalCode.TabIndex = 6
        Me.chkSpacePostalCode.Text = "Place space in Postal Code"
        Me.chkSpacePostalCode.UseVisualStyleBackColor = false
        '
        'FormCanCorrectionOptionsLookup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(384, 589)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FormCanCorrectionOptionsLookup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Correction Options"
        Me.Frame2.ResumeLayout(false)
        Me.Frame1.ResumeLayout(false)
        Me.Frame1.PerformLayout
        Me.Frame3.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Public WithEvents chkStandardizeCity As CheckBox
    Friend WithEvents Label2 As Label
#End Region
End Class
