<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectTextFormat
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents chkUTF8 As System.Windows.Forms.CheckBox
    Public WithEvents chkLoadAllText As System.Windows.Forms.CheckBox
    Public WithEvents txtDelimiter As System.Windows.Forms.TextBox
    Public WithEvents optSpecify As System.Windows.Forms.RadioButton
    Public WithEvents optFixedLength As System.Windows.Forms.RadioButton
    Public WithEvents optTabDelimited As System.Windows.Forms.RadioButton
    Public WithEvents optCSV As System.Windows.Forms.RadioButton
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents rtbPreview As System.Windows.Forms.RichTextBox
    Public WithEvents lblInstructions As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkUTF8 = New System.Windows.Forms.CheckBox()
        Me.chkLoadAllText = New System.Windows.Forms.CheckBox()
        Me.txtDelimiter = New System.Windows.Forms.TextBox()
        Me.optSpecify = New System.Windows.Forms.RadioButton()
        Me.optFixedLength = New System.Windows.Forms.RadioButton()
        Me.optTabDelimited = New System.Windows.Forms.RadioButton()
        Me.optCSV = New System.Windows.Forms.RadioButton()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.rtbPreview = New System.Windows.Forms.RichTextBox()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbTextDelimiter = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkUTF8
        '
        Me.chkUTF8.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUTF8.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUTF8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUTF8.Location = New System.Drawing.Point(5, 318)
        Me.chkUTF8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUTF8.Name = "chkUTF8"
        Me.chkUTF8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUTF8.Size = New System.Drawing.Size(282, 21)
        Me.chkUTF8.TabIndex = 11
        Me.chkUTF8.Text = "UTF-8"
        Me.chkUTF8.UseVisualStyleBackColor = False
        '
        'chkLoadAllText
        '
        Me.chkLoadAllText.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkLoadAllText.Checked = True
        Me.chkLoadAllText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadAllText.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLoadAllText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLoadAllText.Location = New System.Drawing.Point(5, 278)
        Me.chkLoadAllText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkLoadAllText.Name = "chkLoadAllText"
        Me.chkLoadAllText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLoadAllText.Size = New System.Drawing.Size(282, 36)
        Me.chkLoadAllText.TabIndex = 10
        Me.chkLoadAllText.Text = "Load all columns as text columns"
        Me.chkLoadAllText.UseVisualStyleBackColor = False
        '
        'txtDelimiter
        '
        Me.txtDelimiter.AcceptsReturn = True
        Me.txtDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.txtDelimiter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDelimiter.Location = New System.Drawing.Point(345, 217)
        Me.txtDelimiter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDelimiter.MaxLength = 0
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDelimiter.Size = New System.Drawing.Size(19, 23)
        Me.txtDelimiter.TabIndex = 9
        Me.txtDelimiter.Text = ";"
        '
        'optSpecify
        '
        Me.optSpecify.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optSpecify.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSpecify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSpecify.Location = New System.Drawing.Point(192, 217)
        Me.optSpecify.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optSpecify.Name = "optSpecify"
        Me.optSpecify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSpecify.Size = New System.Drawing.Size(141, 21)
        Me.optSpecify.TabIndex = 8
        Me.optSpecify.TabStop = True
        Me.optSpecify.Text = "Specify Delimiter"
        Me.optSpecify.UseVisualStyleBackColor = False
        '
        'optFixedLength
        '
        Me.optFixedLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optFixedLength.Checked = True
        Me.optFixedLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFixedLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFixedLength.Location = New System.Drawing.Point(5, 167)
        Me.optFixedLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optFixedLength.Name = "optFixedLength"
        Me.optFixedLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFixedLength.Size = New System.Drawing.Size(178, 41)
        Me.optFixedLength.TabIndex = 6
        Me.optFixedLength.TabStop = True
        Me.optFixedLength.Text = "&Fixed Length fields"
        Me.optFixedLength.UseVisualStyleBackColor = False
        '
        'optTabDelimited
        '
        Me.optTabDelimited.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optTabDelimited.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTabDelimited.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTabDelimited.Location = New System.Drawing.Point(5, 217)
        Me.optTabDelimited.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optTabDelimited.Name = "optTabDelimited"
        Me.optTabDelimited.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTabDelimited.Size = New System.Drawing.Size(178, 21)
        Me.optTabDelimited.TabIndex = 5
        Me.optTabDelimited.TabStop = True
        Me.optTabDelimited.Text = "&Tab Delimited"
        Me.optTabDelimited.UseVisualStyleBackColor = False
        '
        'optCSV
        '
        Me.optCSV.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optCSV.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCSV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCSV.Location = New System.Drawing.Point(192, 167)
        Me.optCSV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optCSV.Name = "optCSV"
        Me.optCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCSV.Size = New System.Drawing.Size(188, 41)
        Me.optCSV.TabIndex = 4
        Me.optCSV.TabStop = True
        Me.optCSV.Text = "&Comma Separated Values"
        Me.optCSV.UseVisualStyleBackColor = False
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(43, 4)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(94, 31)
        Me.cmdBack.TabIndex = 2
        Me.cmdBack.Text = "<  &Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(273, 4)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(94, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(143, 4)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(94, 31)
        Me.cmdNext.TabIndex = 0
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'rtbPreview
        '
        Me.rtbPreview.BackColor = System.Drawing.Color.White
        Me.rtbPreview.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbPreview.Location = New System.Drawing.Point(0, 0)
        Me.rtbPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rtbPreview.Name = "rtbPreview"
        Me.rtbPreview.ReadOnly = True
        Me.rtbPreview.RightMargin = 666667
        Me.rtbPreview.Size = New System.Drawing.Size(380, 128)
        Me.rtbPreview.TabIndex = 7
        Me.rtbPreview.Text = "lt"
        '
        'lblInstructions
        '
        Me.lblInstructions.BackColor = System.Drawing.SystemColors.Window
        Me.lblInstructions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInstructions.Location = New System.Drawing.Point(13, 138)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(355, 20)
        Me.lblInstructions.TabIndex = 3
        Me.lblInstructions.Text = "Select the text file format"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 346)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(378, 42)
        Me.Panel1.TabIndex = 13
        '
        'cmbTextDelimiter
        '
        Me.cmbTextDelimiter.FormattingEnabled = True
        Me.cmbTextDelimiter.Items.AddRange(New Object() {"""", "'", "{none}"})
        Me.cmbTextDelimiter.Location = New System.Drawing.Point(144, 251)
        Me.cmbTextDelimiter.Name = "cmbTextDelimiter"
        Me.cmbTextDelimiter.Size = New System.Drawing.Size(62, 24)
        Me.cmbTextDelimiter.TabIndex = 27
        Me.cmbTextDelimiter.Text = """"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 254)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 16)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Text Delimiter"
        '
        'FormSelectTextFormat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(379, 394)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbTextDelimiter)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkUTF8)
        Me.Controls.Add(Me.chkLoadAllText)
        Me.Controls.Add(Me.txtDelimiter)
        Me.Controls.Add(Me.optSpecify)
        Me.Controls.Add(Me.optFixedLength)
        Me.Controls.Add(Me.optTabDelimited)
        Me.Controls.Add(Me.optCSV)
        Me.Controls.Add(Me.rtbPreview)
        Me.Controls.Add(Me.lblInstructions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectTextFormat"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard - Select Text Format"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbTextDelimiter As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
