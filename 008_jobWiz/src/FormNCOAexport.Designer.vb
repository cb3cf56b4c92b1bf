<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormNCOAexport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkExportCMA As System.Windows.Forms.CheckBox
    Public WithEvents txtFilename As System.Windows.Forms.TextBox
    Public WithEvents cmdGetFilename As System.Windows.Forms.Button
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents txtDelimiter As System.Windows.Forms.TextBox
    Public WithEvents DBType As System.Windows.Forms.ComboBox
    Public WithEvents chkHeaderRow As System.Windows.Forms.CheckBox
    Public WithEvents chkQuotes As System.Windows.Forms.CheckBox
    Public WithEvents chkOriginal As System.Windows.Forms.CheckBox
    Public WithEvents chkCorrect As System.Windows.Forms.CheckBox
    Public WithEvents chkNCOA As System.Windows.Forms.CheckBox
    Public WithEvents frmColumns As System.Windows.Forms.GroupBox
    Public WithEvents optAll As System.Windows.Forms.RadioButton
    Public WithEvents optMatches As System.Windows.Forms.RadioButton
    Public WithEvents optNixies As System.Windows.Forms.RadioButton
    Public WithEvents frmTypes As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblDelimiter As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkExportCMA = New System.Windows.Forms.CheckBox()
        Me.txtFilename = New System.Windows.Forms.TextBox()
        Me.cmdGetFilename = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.txtDelimiter = New System.Windows.Forms.TextBox()
        Me.DBType = New System.Windows.Forms.ComboBox()
        Me.chkHeaderRow = New System.Windows.Forms.CheckBox()
        Me.chkQuotes = New System.Windows.Forms.CheckBox()
        Me.frmColumns = New System.Windows.Forms.GroupBox()
        Me.chkOriginal = New System.Windows.Forms.CheckBox()
        Me.chkCorrect = New System.Windows.Forms.CheckBox()
        Me.chkNCOA = New System.Windows.Forms.CheckBox()
        Me.frmTypes = New System.Windows.Forms.GroupBox()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.optMatches = New System.Windows.Forms.RadioButton()
        Me.optNixies = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDelimiter = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.frmColumns.SuspendLayout()
        Me.frmTypes.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkExportCMA
        '
        Me.chkExportCMA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkExportCMA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportCMA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportCMA.Location = New System.Drawing.Point(9, 197)
        Me.chkExportCMA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExportCMA.Name = "chkExportCMA"
        Me.chkExportCMA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportCMA.Size = New System.Drawing.Size(262, 31)
        Me.chkExportCMA.TabIndex = 19
        Me.chkExportCMA.Text = "Include DNM records in Export"
        Me.chkExportCMA.UseVisualStyleBackColor = False
        '
        'txtFilename
        '
        Me.txtFilename.AcceptsReturn = True
        Me.txtFilename.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilename.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFilename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilename.Location = New System.Drawing.Point(177, 394)
        Me.txtFilename.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFilename.MaxLength = 0
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        Me.txtFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFilename.Size = New System.Drawing.Size(178, 23)
        Me.txtFilename.TabIndex = 18
        '
        'cmdGetFilename
        '
        Me.cmdGetFilename.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdGetFilename.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGetFilename.ForeColor = System.Drawing.Color.White
        Me.cmdGetFilename.Location = New System.Drawing.Point(9, 384)
        Me.cmdGetFilename.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdGetFilename.Name = "cmdGetFilename"
        Me.cmdGetFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGetFilename.Size = New System.Drawing.Size(160, 41)
        Me.cmdGetFilename.TabIndex = 17
        Me.cmdGetFilename.Text = "Select Export File"
        Me.cmdGetFilename.UseVisualStyleBackColor = False
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(82, 8)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(85, 31)
        Me.cmdBack.TabIndex = 16
        Me.cmdBack.Text = "<  &Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(269, 8)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(175, 8)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(85, 31)
        Me.cmdNext.TabIndex = 14
        Me.cmdNext.Text = "&Next  >"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'txtDelimiter
        '
        Me.txtDelimiter.AcceptsReturn = True
        Me.txtDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.txtDelimiter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDelimiter.Enabled = False
        Me.txtDelimiter.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDelimiter.Location = New System.Drawing.Point(9, 305)
        Me.txtDelimiter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDelimiter.MaxLength = 0
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDelimiter.Size = New System.Drawing.Size(19, 22)
        Me.txtDelimiter.TabIndex = 13
        Me.txtDelimiter.Text = ";"
        '
        'DBType
        '
        Me.DBType.BackColor = System.Drawing.SystemColors.Window
        Me.DBType.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBType.Location = New System.Drawing.Point(177, 335)
        Me.DBType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DBType.Name = "DBType"
        Me.DBType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBType.Size = New System.Drawing.Size(178, 24)
        Me.DBType.TabIndex = 10
        '
        'chkHeaderRow
        '
        Me.chkHeaderRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkHeaderRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHeaderRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHeaderRow.Location = New System.Drawing.Point(9, 236)
        Me.chkHeaderRow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHeaderRow.Name = "chkHeaderRow"
        Me.chkHeaderRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHeaderRow.Size = New System.Drawing.Size(300, 21)
        Me.chkHeaderRow.TabIndex = 9
        Me.chkHeaderRow.Text = "Export Header Row"
        Me.chkHeaderRow.UseVisualStyleBackColor = False
        '
        'chkQuotes
        '
        Me.chkQuotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkQuotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQuotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuotes.Location = New System.Drawing.Point(9, 256)
        Me.chkQuotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkQuotes.Name = "chkQuotes"
        Me.chkQuotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQuotes.Size = New System.Drawing.Size(318, 41)
        Me.chkQuotes.TabIndex = 8
        Me.chkQuotes.Text = "Surround Fields With Quotes"
        Me.chkQuotes.UseVisualStyleBackColor = False
        '
        'frmColumns
        '
        Me.frmColumns.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmColumns.Controls.Add(Me.chkOriginal)
        Me.frmColumns.Controls.Add(Me.chkCorrect)
        Me.frmColumns.Controls.Add(Me.chkNCOA)
        Me.frmColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmColumns.Location = New System.Drawing.Point(9, 0)
        Me.frmColumns.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmColumns.Name = "frmColumns"
        Me.frmColumns.Padding = New System.Windows.Forms.Padding(0)
        Me.frmColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmColumns.Size = New System.Drawing.Size(169, 188)
        Me.frmColumns.TabIndex = 4
        Me.frmColumns.TabStop = False
        Me.frmColumns.Text = "Fields To Export"
        '
        'chkOriginal
        '
        Me.chkOriginal.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkOriginal.Checked = True
        Me.chkOriginal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOriginal.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOriginal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOriginal.Location = New System.Drawing.Point(9, 79)
        Me.chkOriginal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOriginal.Name = "chkOriginal"
        Me.chkOriginal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOriginal.Size = New System.Drawing.Size(150, 46)
        Me.chkOriginal.TabIndex = 7
        Me.chkOriginal.Text = "Original Values"
        Me.chkOriginal.UseVisualStyleBackColor = False
        '
        'chkCorrect
        '
        Me.chkCorrect.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCorrect.Checked = True
        Me.chkCorrect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCorrect.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCorrect.Location = New System.Drawing.Point(9, 128)
        Me.chkCorrect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCorrect.Name = "chkCorrect"
        Me.chkCorrect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrect.Size = New System.Drawing.Size(150, 46)
        Me.chkCorrect.TabIndex = 6
        Me.chkCorrect.Text = "Corrected Values"
        Me.chkCorrect.UseVisualStyleBackColor = False
        '
        'chkNCOA
        '
        Me.chkNCOA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkNCOA.Checked = True
        Me.chkNCOA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNCOA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNCOA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNCOA.Location = New System.Drawing.Point(9, 30)
        Me.chkNCOA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNCOA.Name = "chkNCOA"
        Me.chkNCOA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNCOA.Size = New System.Drawing.Size(150, 46)
        Me.chkNCOA.TabIndex = 5
        Me.chkNCOA.Text = "NCOA Values"
        Me.chkNCOA.UseVisualStyleBackColor = False
        '
        'frmTypes
        '
        Me.frmTypes.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmTypes.Controls.Add(Me.optAll)
        Me.frmTypes.Controls.Add(Me.optMatches)
        Me.frmTypes.Controls.Add(Me.optNixies)
        Me.frmTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmTypes.Location = New System.Drawing.Point(187, 0)
        Me.frmTypes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmTypes.Name = "frmTypes"
        Me.frmTypes.Padding = New System.Windows.Forms.Padding(0)
        Me.frmTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmTypes.Size = New System.Drawing.Size(169, 188)
        Me.frmTypes.TabIndex = 0
        Me.frmTypes.TabStop = False
        Me.frmTypes.Text = "Types to Export"
        '
        'optAll
        '
        Me.optAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optAll.Checked = True
        Me.optAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAll.Location = New System.Drawing.Point(9, 30)
        Me.optAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAll.Name = "optAll"
        Me.optAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAll.Size = New System.Drawing.Size(132, 46)
        Me.optAll.TabIndex = 3
        Me.optAll.TabStop = True
        Me.optAll.Text = "All Types"
        Me.optAll.UseVisualStyleBackColor = False
        '
        'optMatches
        '
        Me.optMatches.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optMatches.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMatches.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMatches.Location = New System.Drawing.Point(9, 128)
        Me.optMatches.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optMatches.Name = "optMatches"
        Me.optMatches.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMatches.Size = New System.Drawing.Size(132, 49)
        Me.optMatches.TabIndex = 2
        Me.optMatches.TabStop = True
        Me.optMatches.Text = "Just Matches"
        Me.optMatches.UseVisualStyleBackColor = False
        '
        'optNixies
        '
        Me.optNixies.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optNixies.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNixies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNixies.Location = New System.Drawing.Point(9, 71)
        Me.optNixies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNixies.Name = "optNixies"
        Me.optNixies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNixies.Size = New System.Drawing.Size(132, 59)
        Me.optNixies.TabIndex = 1
        Me.optNixies.TabStop = True
        Me.optNixies.Text = "Just Nixies"
        Me.optNixies.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 345)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(160, 21)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Export Type:"
        '
        'lblDelimiter
        '
        Me.lblDelimiter.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelimiter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDelimiter.Location = New System.Drawing.Point(37, 305)
        Me.lblDelimiter.Name = "lblDelimiter"
        Me.lblDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelimiter.Size = New System.Drawing.Size(206, 21)
        Me.lblDelimiter.TabIndex = 11
        Me.lblDelimiter.Text = "Specify Delimiter"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 432)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(361, 45)
        Me.Panel1.TabIndex = 20
        '
        'FormNCOAexport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(362, 478)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkExportCMA)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.cmdGetFilename)
        Me.Controls.Add(Me.txtDelimiter)
        Me.Controls.Add(Me.DBType)
        Me.Controls.Add(Me.chkHeaderRow)
        Me.Controls.Add(Me.chkQuotes)
        Me.Controls.Add(Me.frmColumns)
        Me.Controls.Add(Me.frmTypes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblDelimiter)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormNCOAexport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard - Move Update"
        Me.frmColumns.ResumeLayout(False)
        Me.frmTypes.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
