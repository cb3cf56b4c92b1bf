<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDOSPrint2
#Region "Windows Form Designer generated code "
    Inherits System.Windows.Forms.Form
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkCompress As System.Windows.Forms.CheckBox
    Public WithEvents optOem As System.Windows.Forms.RadioButton
    Public WithEvents optAnsi As System.Windows.Forms.RadioButton
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents cmdPrintFast As System.Windows.Forms.Button
    Public WithEvents txtDelimiter As System.Windows.Forms.TextBox
    Public WithEvents lstPrinters As System.Windows.Forms.ComboBox
    Public WithEvents cmdSaveFile As System.Windows.Forms.Button
    Public WithEvents txtStart As System.Windows.Forms.TextBox
    Public WithEvents txtEnd As System.Windows.Forms.TextBox
    Public WithEvents optForward As System.Windows.Forms.RadioButton
    Public WithEvents optReverse As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents cmdTestPrint As System.Windows.Forms.Button
    Public WithEvents optHPJet As System.Windows.Forms.RadioButton
    Public WithEvents optEpson As System.Windows.Forms.RadioButton
    Public WithEvents optNoDriver As System.Windows.Forms.RadioButton
    Public WithEvents optContForm As System.Windows.Forms.RadioButton
    Public WithEvents optInkJet As System.Windows.Forms.RadioButton
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.chkCompress = New System.Windows.Forms.CheckBox
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.optOem = New System.Windows.Forms.RadioButton
		Me.optAnsi = New System.Windows.Forms.RadioButton
		Me.cmdPrintFast = New System.Windows.Forms.Button
		Me.txtDelimiter = New System.Windows.Forms.TextBox
		Me.lstPrinters = New System.Windows.Forms.ComboBox
		Me.cmdSaveFile = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.Panel
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.txtStart = New System.Windows.Forms.TextBox
		Me.txtEnd = New System.Windows.Forms.TextBox
		Me.optForward = New System.Windows.Forms.RadioButton
		Me.optReverse = New System.Windows.Forms.RadioButton
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.cmdTestPrint = New System.Windows.Forms.Button
		Me.optHPJet = New System.Windows.Forms.RadioButton
		Me.optEpson = New System.Windows.Forms.RadioButton
		Me.optNoDriver = New System.Windows.Forms.RadioButton
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.optContForm = New System.Windows.Forms.RadioButton
		Me.optInkJet = New System.Windows.Forms.RadioButton
		Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkCompress
        '
        Me.chkCompress.BackColor = System.Drawing.Color.White
        Me.chkCompress.Checked = True
        Me.chkCompress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCompress.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCompress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCompress.Location = New System.Drawing.Point(190, 217)
        Me.chkCompress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCompress.Name = "chkCompress"
        Me.chkCompress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCompress.Size = New System.Drawing.Size(99, 30)
        Me.chkCompress.TabIndex = 25
        Me.chkCompress.Text = "Compress"
        Me.chkCompress.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.White
        Me.Frame4.Controls.Add(Me.optOem)
        Me.Frame4.Controls.Add(Me.optAnsi)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(292, 177)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(83, 100)
        Me.Frame4.TabIndex = 22
        Me.Frame4.TabStop = False
        '
        'optOem
        '
        Me.optOem.BackColor = System.Drawing.Color.White
        Me.optOem.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOem.Location = New System.Drawing.Point(9, 49)
        Me.optOem.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optOem.Name = "optOem"
        Me.optOem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOem.Size = New System.Drawing.Size(66, 21)
        Me.optOem.TabIndex = 24
        Me.optOem.TabStop = True
        Me.optOem.Text = "OEM"
        Me.optOem.UseVisualStyleBackColor = False
        '
        'optAnsi
        '
        Me.optAnsi.BackColor = System.Drawing.Color.White
        Me.optAnsi.Checked = True
        Me.optAnsi.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAnsi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAnsi.Location = New System.Drawing.Point(9, 20)
        Me.optAnsi.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAnsi.Name = "optAnsi"
        Me.optAnsi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAnsi.Size = New System.Drawing.Size(57, 21)
        Me.optAnsi.TabIndex = 23
        Me.optAnsi.TabStop = True
        Me.optAnsi.Text = "ANSI"
        Me.optAnsi.UseVisualStyleBackColor = False
        '
        'cmdPrintFast
        '
        Me.cmdPrintFast.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrintFast.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintFast.ForeColor = System.Drawing.Color.White
        Me.cmdPrintFast.Location = New System.Drawing.Point(383, 138)
        Me.cmdPrintFast.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrintFast.Name = "cmdPrintFast"
        Me.cmdPrintFast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintFast.Size = New System.Drawing.Size(132, 31)
        Me.cmdPrintFast.TabIndex = 21
        Me.cmdPrintFast.Text = "Print to Spool"
        Me.cmdPrintFast.UseVisualStyleBackColor = False
        '
        'txtDelimiter
        '
        Me.txtDelimiter.AcceptsReturn = True
        Me.txtDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.txtDelimiter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDelimiter.Location = New System.Drawing.Point(476, 220)
        Me.txtDelimiter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDelimiter.MaxLength = 0
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDelimiter.Size = New System.Drawing.Size(28, 23)
        Me.txtDelimiter.TabIndex = 19
        '
        'lstPrinters
        '
        Me.lstPrinters.BackColor = System.Drawing.SystemColors.Window
        Me.lstPrinters.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstPrinters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPrinters.Location = New System.Drawing.Point(9, 10)
        Me.lstPrinters.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstPrinters.Name = "lstPrinters"
        Me.lstPrinters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPrinters.Size = New System.Drawing.Size(280, 24)
        Me.lstPrinters.TabIndex = 18
        '
        'cmdSaveFile
        '
        Me.cmdSaveFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSaveFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveFile.ForeColor = System.Drawing.Color.White
        Me.cmdSaveFile.Location = New System.Drawing.Point(384, 177)
        Me.cmdSaveFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSaveFile.Name = "cmdSaveFile"
        Me.cmdSaveFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveFile.Size = New System.Drawing.Size(132, 31)
        Me.cmdSaveFile.TabIndex = 13
        Me.cmdSaveFile.Text = "Print to &File"
        Me.cmdSaveFile.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 39)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(365, 100)
        Me.Frame1.TabIndex = 14
        Me.Frame1.Text = "Printing Options"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.txtStart)
        Me.Frame2.Controls.Add(Me.txtEnd)
        Me.Frame2.Controls.Add(Me.optForward)
        Me.Frame2.Controls.Add(Me.optReverse)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(365, 100)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Sequence"
        '
        'txtStart
        '
        Me.txtStart.AcceptsReturn = True
        Me.txtStart.BackColor = System.Drawing.SystemColors.Window
        Me.txtStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStart.Location = New System.Drawing.Point(131, 20)
        Me.txtStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtStart.MaxLength = 0
        Me.txtStart.Name = "txtStart"
        Me.txtStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStart.Size = New System.Drawing.Size(94, 23)
        Me.txtStart.TabIndex = 1
        '
        'txtEnd
        '
        Me.txtEnd.AcceptsReturn = True
        Me.txtEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEnd.Location = New System.Drawing.Point(131, 59)
        Me.txtEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEnd.MaxLength = 0
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEnd.Size = New System.Drawing.Size(94, 23)
        Me.txtEnd.TabIndex = 2
        '
        'optForward
        '
        Me.optForward.BackColor = System.Drawing.Color.White
        Me.optForward.Checked = True
        Me.optForward.Cursor = System.Windows.Forms.Cursors.Default
        Me.optForward.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optForward.Location = New System.Drawing.Point(233, 20)
        Me.optForward.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optForward.Name = "optForward"
        Me.optForward.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optForward.Size = New System.Drawing.Size(122, 21)
        Me.optForward.TabIndex = 3
        Me.optForward.TabStop = True
        Me.optForward.Text = "Forward"
        Me.optForward.UseVisualStyleBackColor = False
        '
        'optReverse
        '
        Me.optReverse.BackColor = System.Drawing.Color.White
        Me.optReverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReverse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReverse.Location = New System.Drawing.Point(233, 49)
        Me.optReverse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optReverse.Name = "optReverse"
        Me.optReverse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReverse.Size = New System.Drawing.Size(122, 21)
        Me.optReverse.TabIndex = 4
        Me.optReverse.TabStop = True
        Me.optReverse.Text = "Reverse"
        Me.optReverse.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 31)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Print Start"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(113, 31)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Print End"
        '
        'cmdTestPrint
        '
        Me.cmdTestPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdTestPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTestPrint.ForeColor = System.Drawing.Color.White
        Me.cmdTestPrint.Location = New System.Drawing.Point(383, 59)
        Me.cmdTestPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdTestPrint.Name = "cmdTestPrint"
        Me.cmdTestPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTestPrint.Size = New System.Drawing.Size(132, 31)
        Me.cmdTestPrint.TabIndex = 11
        Me.cmdTestPrint.Text = "&Test Print"
        Me.cmdTestPrint.UseVisualStyleBackColor = False
        '
        'optHPJet
        '
        Me.optHPJet.BackColor = System.Drawing.Color.White
        Me.optHPJet.Cursor = System.Windows.Forms.Cursors.Default
        Me.optHPJet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optHPJet.Location = New System.Drawing.Point(167, 236)
        Me.optHPJet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optHPJet.Name = "optHPJet"
        Me.optHPJet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optHPJet.Size = New System.Drawing.Size(122, 50)
        Me.optHPJet.TabIndex = 10
        Me.optHPJet.TabStop = True
        Me.optHPJet.Text = "&Deskjet PCL"
        Me.optHPJet.UseVisualStyleBackColor = False
        '
        'optEpson
        '
        Me.optEpson.BackColor = System.Drawing.Color.White
        Me.optEpson.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEpson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEpson.Location = New System.Drawing.Point(167, 187)
        Me.optEpson.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEpson.Name = "optEpson"
        Me.optEpson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEpson.Size = New System.Drawing.Size(122, 21)
        Me.optEpson.TabIndex = 9
        Me.optEpson.TabStop = True
        Me.optEpson.Text = "&Epson"
        Me.optEpson.UseVisualStyleBackColor = False
        '
        'optNoDriver
        '
        Me.optNoDriver.BackColor = System.Drawing.Color.White
        Me.optNoDriver.Checked = True
        Me.optNoDriver.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNoDriver.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNoDriver.Location = New System.Drawing.Point(167, 158)
        Me.optNoDriver.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNoDriver.Name = "optNoDriver"
        Me.optNoDriver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNoDriver.Size = New System.Drawing.Size(132, 21)
        Me.optNoDriver.TabIndex = 8
        Me.optNoDriver.TabStop = True
        Me.optNoDriver.Text = "No Driver"
        Me.optNoDriver.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me.optContForm)
        Me.Frame3.Controls.Add(Me.optInkJet)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(9, 148)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(152, 139)
        Me.Frame3.TabIndex = 5
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Print Type"
        '
        'optContForm
        '
        Me.optContForm.BackColor = System.Drawing.Color.White
        Me.optContForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.optContForm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optContForm.Location = New System.Drawing.Point(9, 59)
        Me.optContForm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optContForm.Name = "optContForm"
        Me.optContForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optContForm.Size = New System.Drawing.Size(104, 60)
        Me.optContForm.TabIndex = 7
        Me.optContForm.TabStop = True
        Me.optContForm.Text = "&Continuous Form"
        Me.optContForm.UseVisualStyleBackColor = False
        '
        'optInkJet
        '
        Me.optInkJet.BackColor = System.Drawing.Color.White
        Me.optInkJet.Checked = True
        Me.optInkJet.Cursor = System.Windows.Forms.Cursors.Default
        Me.optInkJet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInkJet.Location = New System.Drawing.Point(9, 20)
        Me.optInkJet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optInkJet.Name = "optInkJet"
        Me.optInkJet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optInkJet.Size = New System.Drawing.Size(104, 31)
        Me.optInkJet.TabIndex = 6
        Me.optInkJet.TabStop = True
        Me.optInkJet.Text = "Ink &Jet"
        Me.optInkJet.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.ForeColor = System.Drawing.Color.White
        Me.cmdExit.Location = New System.Drawing.Point(392, 256)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(122, 31)
        Me.cmdExit.TabIndex = 15
        Me.cmdExit.Text = "&Close"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.Color.White
        Me.cmdPrint.Location = New System.Drawing.Point(383, 98)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(132, 31)
        Me.cmdPrint.TabIndex = 12
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.White
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(383, 217)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(87, 35)
		Me.Label3.TabIndex = 20
		Me.Label3.Text = "Delimit Character"
		'
		'FormDOSPrint2
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.cmdExit
		Me.ClientSize = New System.Drawing.Size(525, 295)
		Me.Controls.Add(Me.chkCompress)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.cmdPrintFast)
		Me.Controls.Add(Me.txtDelimiter)
		Me.Controls.Add(Me.lstPrinters)
		Me.Controls.Add(Me.cmdSaveFile)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdTestPrint)
		Me.Controls.Add(Me.optHPJet)
		Me.Controls.Add(Me.optEpson)
		Me.Controls.Add(Me.optNoDriver)
		Me.Controls.Add(Me.Frame3)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.Label3)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = My.Resources.Resources.IAFormIcon
		Me.Location = New System.Drawing.Point(212, 240)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormDOSPrint2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "DOS Printing"
		Me.Frame4.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
