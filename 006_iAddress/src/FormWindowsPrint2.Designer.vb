<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWindowsPrint2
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
	Public WithEvents cmdSelectPrinter As System.Windows.Forms.Button
	Public WithEvents lblPaperBn As System.Windows.Forms.Label
	Public WithEvents lblOrientation As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents lblPrinter As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents lblPaperSize As System.Windows.Forms.Label
	Public WithEvents framePrinter As System.Windows.Forms.GroupBox
	Public WithEvents optReverse As System.Windows.Forms.RadioButton
	Public WithEvents optForward As System.Windows.Forms.RadioButton
	Public WithEvents txtEnd As System.Windows.Forms.TextBox
	Public WithEvents txtStart As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents framSequence As System.Windows.Forms.GroupBox
	Public WithEvents cmdPrintTestPage As System.Windows.Forms.Button
	Public WithEvents cmdPrintTestRow As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWindowsPrint2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.framePrinter = New System.Windows.Forms.GroupBox
		Me.cmdSelectPrinter = New System.Windows.Forms.Button
		Me.lblPaperBn = New System.Windows.Forms.Label
		Me.lblOrientation = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.lblPrinter = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.lblPaperSize = New System.Windows.Forms.Label
		Me.framSequence = New System.Windows.Forms.GroupBox
		Me.optReverse = New System.Windows.Forms.RadioButton
		Me.optForward = New System.Windows.Forms.RadioButton
		Me.txtEnd = New System.Windows.Forms.TextBox
		Me.txtStart = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmdPrintTestPage = New System.Windows.Forms.Button
		Me.cmdPrintTestRow = New System.Windows.Forms.Button
		Me.cmdExit = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.documentPrinter = New System.Drawing.Printing.PrintDocument
		Me.framePrinter.SuspendLayout()
		Me.framSequence.SuspendLayout()
		Me.SuspendLayout()
		'
		'framePrinter
		'
		Me.framePrinter.BackColor = System.Drawing.Color.White
		Me.framePrinter.Controls.Add(Me.cmdSelectPrinter)
		Me.framePrinter.Controls.Add(Me.lblPaperBn)
		Me.framePrinter.Controls.Add(Me.lblOrientation)
		Me.framePrinter.Controls.Add(Me.Label19)
		Me.framePrinter.Controls.Add(Me.Label18)
		Me.framePrinter.Controls.Add(Me.Label10)
		Me.framePrinter.Controls.Add(Me.lblPrinter)
		Me.framePrinter.Controls.Add(Me.Label11)
		Me.framePrinter.Controls.Add(Me.lblPaperSize)
		Me.framePrinter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.framePrinter.Location = New System.Drawing.Point(9, 0)
		Me.framePrinter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.framePrinter.Name = "framePrinter"
		Me.framePrinter.Padding = New System.Windows.Forms.Padding(0)
		Me.framePrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.framePrinter.Size = New System.Drawing.Size(393, 238)
		Me.framePrinter.TabIndex = 11
		Me.framePrinter.TabStop = False
		Me.framePrinter.Text = "Printer"
		'
		'cmdSelectPrinter
		'
		Me.cmdSelectPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdSelectPrinter.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectPrinter.ForeColor = System.Drawing.Color.White
		Me.cmdSelectPrinter.Location = New System.Drawing.Point(215, 187)
		Me.cmdSelectPrinter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdSelectPrinter.Name = "cmdSelectPrinter"
		Me.cmdSelectPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectPrinter.Size = New System.Drawing.Size(169, 41)
		Me.cmdSelectPrinter.TabIndex = 20
		Me.cmdSelectPrinter.Text = "Select Printer"
		Me.cmdSelectPrinter.UseVisualStyleBackColor = False
		'
		'lblPaperBn
		'
		Me.lblPaperBn.BackColor = System.Drawing.Color.White
		Me.lblPaperBn.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPaperBn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPaperBn.Location = New System.Drawing.Point(215, 108)
		Me.lblPaperBn.Name = "lblPaperBn"
		Me.lblPaperBn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPaperBn.Size = New System.Drawing.Size(169, 21)
		Me.lblPaperBn.TabIndex = 19
		'
		'lblOrientation
		'
		Me.lblOrientation.BackColor = System.Drawing.Color.White
		Me.lblOrientation.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOrientation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOrientation.Location = New System.Drawing.Point(215, 69)
		Me.lblOrientation.Name = "lblOrientation"
		Me.lblOrientation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOrientation.Size = New System.Drawing.Size(169, 21)
		Me.lblOrientation.TabIndex = 18
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.White
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(9, 108)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(160, 50)
		Me.Label19.TabIndex = 17
		Me.Label19.Text = "Paper Bin :"
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.White
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(9, 69)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(150, 21)
		Me.Label18.TabIndex = 16
		Me.Label18.Text = "Orientation :"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.White
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(9, 30)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(160, 31)
		Me.Label10.TabIndex = 15
		Me.Label10.Text = "Device Name :"
		'
		'lblPrinter
		'
		Me.lblPrinter.BackColor = System.Drawing.Color.White
		Me.lblPrinter.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPrinter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPrinter.Location = New System.Drawing.Point(215, 30)
		Me.lblPrinter.Name = "lblPrinter"
		Me.lblPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPrinter.Size = New System.Drawing.Size(169, 21)
		Me.lblPrinter.TabIndex = 14
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.White
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(9, 158)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(160, 60)
		Me.Label11.TabIndex = 13
		Me.Label11.Text = "Page Size :"
		'
		'lblPaperSize
		'
		Me.lblPaperSize.BackColor = System.Drawing.Color.White
		Me.lblPaperSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPaperSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPaperSize.Location = New System.Drawing.Point(215, 148)
		Me.lblPaperSize.Name = "lblPaperSize"
		Me.lblPaperSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPaperSize.Size = New System.Drawing.Size(169, 21)
		Me.lblPaperSize.TabIndex = 12
		'
		'framSequence
		'
		Me.framSequence.BackColor = System.Drawing.Color.White
		Me.framSequence.Controls.Add(Me.optReverse)
		Me.framSequence.Controls.Add(Me.optForward)
		Me.framSequence.Controls.Add(Me.txtEnd)
		Me.framSequence.Controls.Add(Me.txtStart)
		Me.framSequence.Controls.Add(Me.Label2)
		Me.framSequence.Controls.Add(Me.Label1)
		Me.framSequence.ForeColor = System.Drawing.SystemColors.ControlText
		Me.framSequence.Location = New System.Drawing.Point(9, 246)
		Me.framSequence.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.framSequence.Name = "framSequence"
		Me.framSequence.Padding = New System.Windows.Forms.Padding(0)
		Me.framSequence.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.framSequence.Size = New System.Drawing.Size(393, 100)
		Me.framSequence.TabIndex = 4
		Me.framSequence.TabStop = False
		Me.framSequence.Text = "Sequence"
		'
		'optReverse
		'
		Me.optReverse.BackColor = System.Drawing.Color.White
		Me.optReverse.Cursor = System.Windows.Forms.Cursors.Default
		Me.optReverse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optReverse.Location = New System.Drawing.Point(243, 59)
		Me.optReverse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optReverse.Name = "optReverse"
		Me.optReverse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optReverse.Size = New System.Drawing.Size(141, 31)
		Me.optReverse.TabIndex = 8
		Me.optReverse.TabStop = True
		Me.optReverse.Text = "Reverse"
		Me.optReverse.UseVisualStyleBackColor = False
		'
		'optForward
		'
		Me.optForward.BackColor = System.Drawing.Color.White
		Me.optForward.Checked = True
		Me.optForward.Cursor = System.Windows.Forms.Cursors.Default
		Me.optForward.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optForward.Location = New System.Drawing.Point(243, 10)
		Me.optForward.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.optForward.Name = "optForward"
		Me.optForward.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optForward.Size = New System.Drawing.Size(141, 41)
		Me.optForward.TabIndex = 7
		Me.optForward.TabStop = True
		Me.optForward.Text = "Forward"
		Me.optForward.UseVisualStyleBackColor = False
		'
		'txtEnd
		'
		Me.txtEnd.AcceptsReturn = True
		Me.txtEnd.BackColor = System.Drawing.SystemColors.Window
		Me.txtEnd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEnd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtEnd.Location = New System.Drawing.Point(168, 59)
		Me.txtEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtEnd.MaxLength = 0
		Me.txtEnd.Name = "txtEnd"
		Me.txtEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEnd.Size = New System.Drawing.Size(66, 23)
		Me.txtEnd.TabIndex = 6
		'
		'txtStart
		'
		Me.txtStart.AcceptsReturn = True
		Me.txtStart.BackColor = System.Drawing.SystemColors.Window
		Me.txtStart.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtStart.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtStart.Location = New System.Drawing.Point(168, 30)
		Me.txtStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtStart.MaxLength = 0
		Me.txtStart.Name = "txtStart"
		Me.txtStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtStart.Size = New System.Drawing.Size(66, 23)
		Me.txtStart.TabIndex = 5
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.White
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(9, 59)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(150, 31)
		Me.Label2.TabIndex = 10
		Me.Label2.Text = "Print End"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(9, 30)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(150, 21)
		Me.Label1.TabIndex = 9
		Me.Label1.Text = "Print Start"
		'
		'cmdPrintTestPage
		'
		Me.cmdPrintTestPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrintTestPage.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintTestPage.ForeColor = System.Drawing.Color.White
		Me.cmdPrintTestPage.Location = New System.Drawing.Point(411, 158)
		Me.cmdPrintTestPage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdPrintTestPage.Name = "cmdPrintTestPage"
		Me.cmdPrintTestPage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrintTestPage.Size = New System.Drawing.Size(104, 50)
		Me.cmdPrintTestPage.TabIndex = 3
		Me.cmdPrintTestPage.Text = "Print &Test Page"
		Me.cmdPrintTestPage.UseVisualStyleBackColor = False
		'
		'cmdPrintTestRow
		'
		Me.cmdPrintTestRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrintTestRow.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintTestRow.ForeColor = System.Drawing.Color.White
		Me.cmdPrintTestRow.Location = New System.Drawing.Point(411, 226)
		Me.cmdPrintTestRow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdPrintTestRow.Name = "cmdPrintTestRow"
		Me.cmdPrintTestRow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrintTestRow.Size = New System.Drawing.Size(104, 50)
		Me.cmdPrintTestRow.TabIndex = 0
		Me.cmdPrintTestRow.Text = "Print Test &Row"
		Me.cmdPrintTestRow.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdExit.ForeColor = System.Drawing.Color.White
		Me.cmdExit.Location = New System.Drawing.Point(411, 364)
		Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(104, 41)
		Me.cmdExit.TabIndex = 2
		Me.cmdExit.Text = "&Cancel"
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdPrint
		'
		Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.ForeColor = System.Drawing.Color.White
		Me.cmdPrint.Location = New System.Drawing.Point(411, 295)
		Me.cmdPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(104, 50)
		Me.cmdPrint.TabIndex = 1
		Me.cmdPrint.Text = "&Print"
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.Black
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Location = New System.Drawing.Point(0, 352)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(527, 4)
		Me.Panel1.TabIndex = 12
		'
		'FormWindowsPrint2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.cmdExit
		Me.ClientSize = New System.Drawing.Size(518, 410)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.framePrinter)
		Me.Controls.Add(Me.framSequence)
		Me.Controls.Add(Me.cmdPrintTestPage)
		Me.Controls.Add(Me.cmdPrintTestRow)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdPrint)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(212, 240)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormWindowsPrint2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Print Labels"
		Me.framePrinter.ResumeLayout(False)
		Me.framSequence.ResumeLayout(False)
		Me.framSequence.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents documentPrinter As System.Drawing.Printing.PrintDocument
#End Region
End Class
