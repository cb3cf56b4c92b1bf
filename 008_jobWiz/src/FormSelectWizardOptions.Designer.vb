<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectWizardOptions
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
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdAll = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.chkFieldFormatting = New System.Windows.Forms.CheckBox()
        Me.chkCorrection = New System.Windows.Forms.CheckBox()
        Me.chkDuplicates = New System.Windows.Forms.CheckBox()
        Me.chkMoveUpdate = New System.Windows.Forms.CheckBox()
        Me.chkGeocoding = New System.Windows.Forms.CheckBox()
        Me.chkFilterMailing = New System.Windows.Forms.CheckBox()
        Me.chkSort = New System.Windows.Forms.CheckBox()
        Me.chkGenderize = New System.Windows.Forms.CheckBox()
        Me.chkExport = New System.Windows.Forms.CheckBox()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.chkDNMOnly = New System.Windows.Forms.CheckBox()
        Me.chkSortIf95 = New System.Windows.Forms.CheckBox()
        Me.chkPostFilterNCOA = New System.Windows.Forms.CheckBox()
        Me.chkPostFilterDNM = New System.Windows.Forms.CheckBox()
        Me.chkPhone = New System.Windows.Forms.CheckBox()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(12, 511)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(85, 31)
        Me.cmdBack.TabIndex = 8
        Me.cmdBack.Text = "<  &Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(105, 511)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(85, 31)
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(199, 511)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdAll
        '
        Me.cmdAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAll.ForeColor = System.Drawing.Color.White
        Me.cmdAll.Location = New System.Drawing.Point(12, 74)
        Me.cmdAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAll.Name = "cmdAll"
        Me.cmdAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAll.Size = New System.Drawing.Size(85, 31)
        Me.cmdAll.TabIndex = 9
        Me.cmdAll.Text = "All"
        Me.cmdAll.UseVisualStyleBackColor = False
        '
        'cmdNone
        '
        Me.cmdNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNone.ForeColor = System.Drawing.Color.White
        Me.cmdNone.Location = New System.Drawing.Point(105, 74)
        Me.cmdNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNone.Size = New System.Drawing.Size(85, 31)
        Me.cmdNone.TabIndex = 10
        Me.cmdNone.Text = "None"
        Me.cmdNone.UseVisualStyleBackColor = False
        '
        'chkFieldFormatting
        '
        Me.chkFieldFormatting.AutoSize = True
        Me.chkFieldFormatting.Location = New System.Drawing.Point(16, 118)
        Me.chkFieldFormatting.Name = "chkFieldFormatting"
        Me.chkFieldFormatting.Size = New System.Drawing.Size(200, 20)
        Me.chkFieldFormatting.TabIndex = 11
        Me.chkFieldFormatting.Text = "Field Formatting (Casing, etc.)"
        Me.chkFieldFormatting.UseVisualStyleBackColor = True
        '
        'chkCorrection
        '
        Me.chkCorrection.AutoSize = True
        Me.chkCorrection.Location = New System.Drawing.Point(16, 144)
        Me.chkCorrection.Name = "chkCorrection"
        Me.chkCorrection.Size = New System.Drawing.Size(85, 20)
        Me.chkCorrection.TabIndex = 12
        Me.chkCorrection.Text = "Correction"
        Me.chkCorrection.UseVisualStyleBackColor = True
        '
        'chkDuplicates
        '
        Me.chkDuplicates.AutoSize = True
        Me.chkDuplicates.Location = New System.Drawing.Point(16, 170)
        Me.chkDuplicates.Name = "chkDuplicates"
        Me.chkDuplicates.Size = New System.Drawing.Size(131, 20)
        Me.chkDuplicates.TabIndex = 13
        Me.chkDuplicates.Text = "Duplicate Removal"
        Me.chkDuplicates.UseVisualStyleBackColor = True
        '
        'chkMoveUpdate
        '
        Me.chkMoveUpdate.AutoSize = True
        Me.chkMoveUpdate.Location = New System.Drawing.Point(16, 223)
        Me.chkMoveUpdate.Name = "chkMoveUpdate"
        Me.chkMoveUpdate.Size = New System.Drawing.Size(165, 20)
        Me.chkMoveUpdate.TabIndex = 14
        Me.chkMoveUpdate.Text = "Move Update with NCOA"
        Me.chkMoveUpdate.UseVisualStyleBackColor = True
        '
        'chkGeocoding
        '
        Me.chkGeocoding.AutoSize = True
        Me.chkGeocoding.Location = New System.Drawing.Point(16, 326)
        Me.chkGeocoding.Name = "chkGeocoding"
        Me.chkGeocoding.Size = New System.Drawing.Size(85, 20)
        Me.chkGeocoding.TabIndex = 15
        Me.chkGeocoding.Text = "Geocoding"
        Me.chkGeocoding.UseVisualStyleBackColor = True
        '
        'chkFilterMailing
        '
        Me.chkFilterMailing.AutoSize = True
        Me.chkFilterMailing.Location = New System.Drawing.Point(16, 196)
        Me.chkFilterMailing.Name = "chkFilterMailing"
        Me.chkFilterMailing.Size = New System.Drawing.Size(99, 20)
        Me.chkFilterMailing.TabIndex = 16
        Me.chkFilterMailing.Text = "Filter Mailing"
        Me.chkFilterMailing.UseVisualStyleBackColor = True
        '
        'chkSort
        '
        Me.chkSort.AutoSize = True
        Me.chkSort.Location = New System.Drawing.Point(16, 351)
        Me.chkSort.Name = "chkSort"
        Me.chkSort.Size = New System.Drawing.Size(50, 20)
        Me.chkSort.TabIndex = 17
        Me.chkSort.Text = "Sort"
        Me.chkSort.UseVisualStyleBackColor = True
        '
        'chkGenderize
        '
        Me.chkGenderize.AutoSize = True
        Me.chkGenderize.Location = New System.Drawing.Point(16, 406)
        Me.chkGenderize.Name = "chkGenderize"
        Me.chkGenderize.Size = New System.Drawing.Size(83, 20)
        Me.chkGenderize.TabIndex = 18
        Me.chkGenderize.Text = "Genderize"
        Me.chkGenderize.UseVisualStyleBackColor = True
        '
        'chkExport
        '
        Me.chkExport.AutoSize = True
        Me.chkExport.Location = New System.Drawing.Point(16, 484)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Size = New System.Drawing.Size(62, 20)
        Me.chkExport.TabIndex = 19
        Me.chkExport.Text = "Export"
        Me.chkExport.UseVisualStyleBackColor = True
        '
        'lblInstructions
        '
        Me.lblInstructions.BackColor = System.Drawing.Color.White
        Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Location = New System.Drawing.Point(12, 9)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(309, 50)
        Me.lblInstructions.TabIndex = 20
        Me.lblInstructions.Text = "Select your job processing options"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkDNMOnly
        '
        Me.chkDNMOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkDNMOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDNMOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDNMOnly.Location = New System.Drawing.Point(16, 272)
        Me.chkDNMOnly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDNMOnly.Name = "chkDNMOnly"
        Me.chkDNMOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDNMOnly.Size = New System.Drawing.Size(262, 21)
        Me.chkDNMOnly.TabIndex = 23
        Me.chkDNMOnly.Text = "Move Update DNM Only"
        Me.chkDNMOnly.UseVisualStyleBackColor = False
        '
        'chkSortIf95
        '
        Me.chkSortIf95.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSortIf95.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSortIf95.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSortIf95.Location = New System.Drawing.Point(41, 378)
        Me.chkSortIf95.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSortIf95.Name = "chkSortIf95"
        Me.chkSortIf95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSortIf95.Size = New System.Drawing.Size(262, 21)
        Me.chkSortIf95.TabIndex = 24
        Me.chkSortIf95.Text = "Sort only if 95% Valid"
        Me.chkSortIf95.UseVisualStyleBackColor = False
        '
        'chkPostFilterNCOA
        '
        Me.chkPostFilterNCOA.AutoSize = True
        Me.chkPostFilterNCOA.Enabled = False
        Me.chkPostFilterNCOA.Location = New System.Drawing.Point(41, 249)
        Me.chkPostFilterNCOA.Name = "chkPostFilterNCOA"
        Me.chkPostFilterNCOA.Size = New System.Drawing.Size(83, 20)
        Me.chkPostFilterNCOA.TabIndex = 25
        Me.chkPostFilterNCOA.Text = "Post Filter"
        Me.chkPostFilterNCOA.UseVisualStyleBackColor = True
        '
        'chkPostFilterDNM
        '
        Me.chkPostFilterDNM.AutoSize = True
        Me.chkPostFilterDNM.Enabled = False
        Me.chkPostFilterDNM.Location = New System.Drawing.Point(41, 300)
        Me.chkPostFilterDNM.Name = "chkPostFilterDNM"
        Me.chkPostFilterDNM.Size = New System.Drawing.Size(83, 20)
        Me.chkPostFilterDNM.TabIndex = 26
        Me.chkPostFilterDNM.Text = "Post Filter"
        Me.chkPostFilterDNM.UseVisualStyleBackColor = True
        '
        'chkPhone
        '
        Me.chkPhone.AutoSize = True
        Me.chkPhone.Location = New System.Drawing.Point(16, 458)
        Me.chkPhone.Name = "chkPhone"
        Me.chkPhone.Size = New System.Drawing.Size(170, 20)
        Me.chkPhone.TabIndex = 27
        Me.chkPhone.Text = "Phone Number Validation"
        Me.chkPhone.UseVisualStyleBackColor = True
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.Location = New System.Drawing.Point(16, 432)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(117, 20)
        Me.chkEmail.TabIndex = 28
        Me.chkEmail.Text = "Email Validation"
        Me.chkEmail.UseVisualStyleBackColor = True
        '
        'FormSelectWizardOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(329, 551)
        Me.Controls.Add(Me.chkEmail)
        Me.Controls.Add(Me.chkPhone)
        Me.Controls.Add(Me.chkPostFilterDNM)
        Me.Controls.Add(Me.chkPostFilterNCOA)
        Me.Controls.Add(Me.chkSortIf95)
        Me.Controls.Add(Me.chkDNMOnly)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.chkExport)
        Me.Controls.Add(Me.chkGenderize)
        Me.Controls.Add(Me.chkSort)
        Me.Controls.Add(Me.chkFilterMailing)
        Me.Controls.Add(Me.chkGeocoding)
        Me.Controls.Add(Me.chkMoveUpdate)
        Me.Controls.Add(Me.chkDuplicates)
        Me.Controls.Add(Me.chkCorrection)
        Me.Controls.Add(Me.chkFieldFormatting)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdAll)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectWizardOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdAll As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents chkFieldFormatting As System.Windows.Forms.CheckBox
    Friend WithEvents chkCorrection As System.Windows.Forms.CheckBox
    Friend WithEvents chkDuplicates As System.Windows.Forms.CheckBox
    Friend WithEvents chkMoveUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkGeocoding As System.Windows.Forms.CheckBox
    Friend WithEvents chkFilterMailing As System.Windows.Forms.CheckBox
    Friend WithEvents chkSort As System.Windows.Forms.CheckBox
    Friend WithEvents chkGenderize As System.Windows.Forms.CheckBox
    Friend WithEvents chkExport As System.Windows.Forms.CheckBox
    Public WithEvents lblInstructions As System.Windows.Forms.Label
    Public WithEvents chkDNMOnly As System.Windows.Forms.CheckBox
    Public WithEvents chkSortIf95 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostFilterNCOA As System.Windows.Forms.CheckBox
    Friend WithEvents chkPostFilterDNM As System.Windows.Forms.CheckBox
    Friend WithEvents chkPhone As System.Windows.Forms.CheckBox
    Friend WithEvents chkEmail As System.Windows.Forms.CheckBox
End Class
