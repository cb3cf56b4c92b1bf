<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormNCOAexport2
    Inherits System.Windows.Forms.Form
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents chkExportCDL As System.Windows.Forms.CheckBox
    Public WithEvents chkExportCMA As System.Windows.Forms.CheckBox
    Public WithEvents chkQuotes As System.Windows.Forms.CheckBox
    Public WithEvents chkHeaderRow As System.Windows.Forms.CheckBox
    Public WithEvents txtDelimiter As System.Windows.Forms.TextBox
    Public WithEvents DBType As System.Windows.Forms.ComboBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdExport As System.Windows.Forms.Button
    Public WithEvents optNixies As System.Windows.Forms.RadioButton
    Public WithEvents optMatches As System.Windows.Forms.RadioButton
    Public WithEvents optAll As System.Windows.Forms.RadioButton
    Public WithEvents frmTypes As System.Windows.Forms.GroupBox
    Public WithEvents chkNCOA As System.Windows.Forms.CheckBox
    Public WithEvents chkCorrect As System.Windows.Forms.CheckBox
    Public WithEvents chkOriginal As System.Windows.Forms.CheckBox
    Public WithEvents frmColumns As System.Windows.Forms.GroupBox
    Public WithEvents lblDelimiter As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormNCOAexport2))
        Me.chkExportCDL = New System.Windows.Forms.CheckBox()
        Me.chkExportCMA = New System.Windows.Forms.CheckBox()
        Me.chkQuotes = New System.Windows.Forms.CheckBox()
        Me.chkHeaderRow = New System.Windows.Forms.CheckBox()
        Me.txtDelimiter = New System.Windows.Forms.TextBox()
        Me.DBType = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.frmTypes = New System.Windows.Forms.GroupBox()
        Me.optNixies = New System.Windows.Forms.RadioButton()
        Me.optMatches = New System.Windows.Forms.RadioButton()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.frmColumns = New System.Windows.Forms.GroupBox()
        Me.chkNCOA = New System.Windows.Forms.CheckBox()
        Me.chkCorrect = New System.Windows.Forms.CheckBox()
        Me.chkOriginal = New System.Windows.Forms.CheckBox()
        Me.lblDelimiter = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.frmTypes.SuspendLayout()
        Me.frmColumns.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkExportCDL
        '
        Me.chkExportCDL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkExportCDL.BackColor = System.Drawing.Color.White
        Me.chkExportCDL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportCDL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportCDL.Location = New System.Drawing.Point(9, 204)
        Me.chkExportCDL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExportCDL.Name = "chkExportCDL"
        Me.chkExportCDL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportCDL.Size = New System.Drawing.Size(337, 42)
        Me.chkExportCDL.TabIndex = 17
        Me.chkExportCDL.Text = "Include deceased records in Export"
        Me.chkExportCDL.UseVisualStyleBackColor = False
        '
        'chkExportCMA
        '
        Me.chkExportCMA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkExportCMA.BackColor = System.Drawing.Color.White
        Me.chkExportCMA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportCMA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportCMA.Location = New System.Drawing.Point(9, 157)
        Me.chkExportCMA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExportCMA.Name = "chkExportCMA"
        Me.chkExportCMA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportCMA.Size = New System.Drawing.Size(337, 42)
        Me.chkExportCMA.TabIndex = 16
        Me.chkExportCMA.Text = "Include DNM records in Export"
        Me.chkExportCMA.UseVisualStyleBackColor = False
        '
        'chkQuotes
        '
        Me.chkQuotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkQuotes.BackColor = System.Drawing.Color.White
        Me.chkQuotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkQuotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuotes.Location = New System.Drawing.Point(9, 283)
        Me.chkQuotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkQuotes.Name = "chkQuotes"
        Me.chkQuotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkQuotes.Size = New System.Drawing.Size(337, 21)
        Me.chkQuotes.TabIndex = 15
        Me.chkQuotes.Text = "Surround Fields With Quotes"
        Me.chkQuotes.UseVisualStyleBackColor = False
        '
        'chkHeaderRow
        '
        Me.chkHeaderRow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkHeaderRow.BackColor = System.Drawing.Color.White
        Me.chkHeaderRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHeaderRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHeaderRow.Location = New System.Drawing.Point(9, 254)
        Me.chkHeaderRow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHeaderRow.Name = "chkHeaderRow"
        Me.chkHeaderRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHeaderRow.Size = New System.Drawing.Size(337, 21)
        Me.chkHeaderRow.TabIndex = 14
        Me.chkHeaderRow.Text = "Export Header Row"
        Me.chkHeaderRow.UseVisualStyleBackColor = False
        '
        'txtDelimiter
        '
        Me.txtDelimiter.AcceptsReturn = True
        Me.txtDelimiter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtDelimiter.BackColor = System.Drawing.Color.White
        Me.txtDelimiter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDelimiter.Enabled = False
        Me.txtDelimiter.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDelimiter.Location = New System.Drawing.Point(9, 308)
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
        Me.DBType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DBType.BackColor = System.Drawing.SystemColors.Window
        Me.DBType.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBType.Location = New System.Drawing.Point(145, 346)
        Me.DBType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DBType.Name = "DBType"
        Me.DBType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBType.Size = New System.Drawing.Size(201, 24)
        Me.DBType.TabIndex = 10
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(252, 9)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(94, 31)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.ForeColor = System.Drawing.Color.White
        Me.cmdExport.Location = New System.Drawing.Point(12, 9)
        Me.cmdExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(169, 31)
        Me.cmdExport.TabIndex = 8
        Me.cmdExport.Text = "Export NCOA Audit Table"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'frmTypes
        '
        Me.frmTypes.BackColor = System.Drawing.Color.White
        Me.frmTypes.Controls.Add(Me.optNixies)
        Me.frmTypes.Controls.Add(Me.optMatches)
        Me.frmTypes.Controls.Add(Me.optAll)
        Me.frmTypes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmTypes.Location = New System.Drawing.Point(177, 0)
        Me.frmTypes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmTypes.Name = "frmTypes"
        Me.frmTypes.Padding = New System.Windows.Forms.Padding(0)
        Me.frmTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmTypes.Size = New System.Drawing.Size(169, 149)
        Me.frmTypes.TabIndex = 4
        Me.frmTypes.TabStop = False
        Me.frmTypes.Text = "Types to Export"
        '
        'optNixies
        '
        Me.optNixies.BackColor = System.Drawing.Color.White
        Me.optNixies.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNixies.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNixies.Location = New System.Drawing.Point(9, 40)
        Me.optNixies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNixies.Name = "optNixies"
        Me.optNixies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNixies.Size = New System.Drawing.Size(150, 50)
        Me.optNixies.TabIndex = 7
        Me.optNixies.TabStop = True
        Me.optNixies.Text = "Just Nixies"
        Me.optNixies.UseVisualStyleBackColor = False
        '
        'optMatches
        '
        Me.optMatches.BackColor = System.Drawing.Color.White
        Me.optMatches.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMatches.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMatches.Location = New System.Drawing.Point(9, 90)
        Me.optMatches.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optMatches.Name = "optMatches"
        Me.optMatches.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMatches.Size = New System.Drawing.Size(150, 50)
        Me.optMatches.TabIndex = 6
        Me.optMatches.TabStop = True
        Me.optMatches.Text = "Just Matches"
        Me.optMatches.UseVisualStyleBackColor = False
        '
        'optAll
        '
        Me.optAll.BackColor = System.Drawing.Color.White
        Me.optAll.Checked = True
        Me.optAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAll.Location = New System.Drawing.Point(9, 20)
        Me.optAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAll.Name = "optAll"
        Me.optAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAll.Size = New System.Drawing.Size(150, 20)
        Me.optAll.TabIndex = 5
        Me.optAll.TabStop = True
        Me.optAll.Text = "All Types"
        Me.optAll.UseVisualStyleBackColor = False
        '
        'frmColumns
        '
        Me.frmColumns.BackColor = System.Drawing.Color.White
        Me.frmColumns.Controls.Add(Me.chkNCOA)
        Me.frmColumns.Controls.Add(Me.chkCorrect)
        Me.frmColumns.Controls.Add(Me.chkOriginal)
        Me.frmColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmColumns.Location = New System.Drawing.Point(0, 0)
        Me.frmColumns.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmColumns.Name = "frmColumns"
        Me.frmColumns.Padding = New System.Windows.Forms.Padding(0)
        Me.frmColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmColumns.Size = New System.Drawing.Size(169, 149)
        Me.frmColumns.TabIndex = 0
        Me.frmColumns.TabStop = False
        Me.frmColumns.Text = "Fields To Export"
        '
        'chkNCOA
        '
        Me.chkNCOA.BackColor = System.Drawing.Color.White
        Me.chkNCOA.Checked = True
        Me.chkNCOA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNCOA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNCOA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNCOA.Location = New System.Drawing.Point(9, 21)
        Me.chkNCOA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNCOA.Name = "chkNCOA"
        Me.chkNCOA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNCOA.Size = New System.Drawing.Size(150, 42)
        Me.chkNCOA.TabIndex = 3
        Me.chkNCOA.Text = "NCOA Values"
        Me.chkNCOA.UseVisualStyleBackColor = False
        '
        'chkCorrect
        '
        Me.chkCorrect.BackColor = System.Drawing.Color.White
        Me.chkCorrect.Checked = True
        Me.chkCorrect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCorrect.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCorrect.Location = New System.Drawing.Point(9, 105)
        Me.chkCorrect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCorrect.Name = "chkCorrect"
        Me.chkCorrect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrect.Size = New System.Drawing.Size(150, 42)
        Me.chkCorrect.TabIndex = 2
        Me.chkCorrect.Text = "Corrected Values"
        Me.chkCorrect.UseVisualStyleBackColor = False
        '
        'chkOriginal
        '
        Me.chkOriginal.BackColor = System.Drawing.Color.White
        Me.chkOriginal.Checked = True
        Me.chkOriginal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOriginal.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOriginal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOriginal.Location = New System.Drawing.Point(9, 63)
        Me.chkOriginal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOriginal.Name = "chkOriginal"
        Me.chkOriginal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOriginal.Size = New System.Drawing.Size(150, 42)
        Me.chkOriginal.TabIndex = 1
        Me.chkOriginal.Text = "Original Values"
        Me.chkOriginal.UseVisualStyleBackColor = False
        '
        'lblDelimiter
        '
        Me.lblDelimiter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDelimiter.BackColor = System.Drawing.Color.White
        Me.lblDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelimiter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDelimiter.Location = New System.Drawing.Point(37, 308)
        Me.lblDelimiter.Name = "lblDelimiter"
        Me.lblDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelimiter.Size = New System.Drawing.Size(197, 21)
        Me.lblDelimiter.TabIndex = 12
        Me.lblDelimiter.Text = "Specify Delimiter"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 349)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(132, 21)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Export Type:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdExport)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 381)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(355, 49)
        Me.Panel1.TabIndex = 18
        '
        'FormNCOAexport2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(355, 431)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkExportCDL)
        Me.Controls.Add(Me.chkExportCMA)
        Me.Controls.Add(Me.chkQuotes)
        Me.Controls.Add(Me.chkHeaderRow)
        Me.Controls.Add(Me.txtDelimiter)
        Me.Controls.Add(Me.DBType)
        Me.Controls.Add(Me.frmTypes)
        Me.Controls.Add(Me.frmColumns)
        Me.Controls.Add(Me.lblDelimiter)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(-1, 18)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormNCOAexport2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "NCOA Export"
        Me.frmTypes.ResumeLayout(False)
        Me.frmColumns.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
