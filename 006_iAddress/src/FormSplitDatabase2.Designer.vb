<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSplitDatabase2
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
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblSORTpercent As System.Windows.Forms.Label
	Public WithEvents lblUNCODEpercent As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblUNKPercent As System.Windows.Forms.Label
	Public WithEvents lblUKpercent As System.Windows.Forms.Label
	Public WithEvents lblUSApercent As System.Windows.Forms.Label
	Public WithEvents lblCANpercent As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdHELP As System.Windows.Forms.Button
	Public WithEvents chkUncoded As System.Windows.Forms.CheckBox
	Public WithEvents chkUNK As System.Windows.Forms.CheckBox
	Public WithEvents chkUK As System.Windows.Forms.CheckBox
	Public WithEvents chkCAN As System.Windows.Forms.CheckBox
	Public WithEvents chkUSA As System.Windows.Forms.CheckBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents chkDelete As System.Windows.Forms.CheckBox
	Public WithEvents txtDelimiter As System.Windows.Forms.TextBox
	Public WithEvents DBType As System.Windows.Forms.ComboBox
	Public WithEvents chkSurroundWitQuotes As System.Windows.Forms.CheckBox
	Public WithEvents chkExportColumnHeaders As System.Windows.Forms.CheckBox
	Public WithEvents lblDelimiter As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents optWindows As System.Windows.Forms.RadioButton
	Public WithEvents optDos As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public cmndDiagOpen As System.Windows.Forms.OpenFileDialog
	Public cmndDiagSave As System.Windows.Forms.SaveFileDialog
	Public cmndDiagFont As System.Windows.Forms.FontDialog
	Public cmndDiagColor As System.Windows.Forms.ColorDialog
	Public cmndDiagPrint As System.Windows.Forms.PrintDialog
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSplitDatabase2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSORTpercent = New System.Windows.Forms.Label()
        Me.lblUNCODEpercent = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblUNKPercent = New System.Windows.Forms.Label()
        Me.lblUKpercent = New System.Windows.Forms.Label()
        Me.lblUSApercent = New System.Windows.Forms.Label()
        Me.lblCANpercent = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmndDiagOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cmndDiagSave = New System.Windows.Forms.SaveFileDialog()
        Me.cmndDiagFont = New System.Windows.Forms.FontDialog()
        Me.cmndDiagColor = New System.Windows.Forms.ColorDialog()
        Me.cmndDiagPrint = New System.Windows.Forms.PrintDialog()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdHELP = New System.Windows.Forms.Button()
        Me.chkUncoded = New System.Windows.Forms.CheckBox()
        Me.chkUNK = New System.Windows.Forms.CheckBox()
        Me.chkUK = New System.Windows.Forms.CheckBox()
        Me.chkCAN = New System.Windows.Forms.CheckBox()
        Me.chkUSA = New System.Windows.Forms.CheckBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.chkDelete = New System.Windows.Forms.CheckBox()
        Me.txtDelimiter = New System.Windows.Forms.TextBox()
        Me.DBType = New System.Windows.Forms.ComboBox()
        Me.chkSurroundWitQuotes = New System.Windows.Forms.CheckBox()
        Me.chkExportColumnHeaders = New System.Windows.Forms.CheckBox()
        Me.lblDelimiter = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.optWindows = New System.Windows.Forms.RadioButton()
        Me.optDos = New System.Windows.Forms.RadioButton()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.lblSORTpercent)
        Me.Frame1.Controls.Add(Me.lblUNCODEpercent)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.lblUNKPercent)
        Me.Frame1.Controls.Add(Me.lblUKpercent)
        Me.Frame1.Controls.Add(Me.lblUSApercent)
        Me.Frame1.Controls.Add(Me.lblCANpercent)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(356, 110)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Percentages"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(1, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(355, 1)
        Me.Panel1.TabIndex = 29
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(10, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(57, 21)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Sorted:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(178, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(57, 21)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "UnCoded:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSORTpercent
        '
        Me.lblSORTpercent.BackColor = System.Drawing.Color.White
        Me.lblSORTpercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSORTpercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSORTpercent.Location = New System.Drawing.Point(76, 85)
        Me.lblSORTpercent.Name = "lblSORTpercent"
        Me.lblSORTpercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSORTpercent.Size = New System.Drawing.Size(94, 21)
        Me.lblSORTpercent.TabIndex = 26
        '
        'lblUNCODEpercent
        '
        Me.lblUNCODEpercent.BackColor = System.Drawing.Color.White
        Me.lblUNCODEpercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUNCODEpercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUNCODEpercent.Location = New System.Drawing.Point(244, 85)
        Me.lblUNCODEpercent.Name = "lblUNCODEpercent"
        Me.lblUNCODEpercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUNCODEpercent.Size = New System.Drawing.Size(94, 21)
        Me.lblUNCODEpercent.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(177, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(75, 21)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Unknown:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUNKPercent
        '
        Me.lblUNKPercent.BackColor = System.Drawing.Color.White
        Me.lblUNKPercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUNKPercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUNKPercent.Location = New System.Drawing.Point(261, 49)
        Me.lblUNKPercent.Name = "lblUNKPercent"
        Me.lblUNKPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUNKPercent.Size = New System.Drawing.Size(76, 21)
        Me.lblUNKPercent.TabIndex = 8
        '
        'lblUKpercent
        '
        Me.lblUKpercent.BackColor = System.Drawing.Color.White
        Me.lblUKpercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUKpercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUKpercent.Location = New System.Drawing.Point(258, 20)
        Me.lblUKpercent.Name = "lblUKpercent"
        Me.lblUKpercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUKpercent.Size = New System.Drawing.Size(79, 21)
        Me.lblUKpercent.TabIndex = 7
        '
        'lblUSApercent
        '
        Me.lblUSApercent.BackColor = System.Drawing.Color.White
        Me.lblUSApercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUSApercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUSApercent.Location = New System.Drawing.Point(75, 20)
        Me.lblUSApercent.Name = "lblUSApercent"
        Me.lblUSApercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUSApercent.Size = New System.Drawing.Size(94, 21)
        Me.lblUSApercent.TabIndex = 6
        '
        'lblCANpercent
        '
        Me.lblCANpercent.BackColor = System.Drawing.Color.White
        Me.lblCANpercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCANpercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCANpercent.Location = New System.Drawing.Point(75, 49)
        Me.lblCANpercent.Name = "lblCANpercent"
        Me.lblCANpercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCANpercent.Size = New System.Drawing.Size(94, 21)
        Me.lblCANpercent.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(177, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(75, 21)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "U. K.:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 21)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "American:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 21)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Canada:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.Panel2)
        Me.Frame2.Controls.Add(Me.cmdHELP)
        Me.Frame2.Controls.Add(Me.chkUncoded)
        Me.Frame2.Controls.Add(Me.chkUNK)
        Me.Frame2.Controls.Add(Me.chkUK)
        Me.Frame2.Controls.Add(Me.chkCAN)
        Me.Frame2.Controls.Add(Me.chkUSA)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 108)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(356, 119)
        Me.Frame2.TabIndex = 10
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Records to Save"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(0, 77)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(355, 1)
        Me.Panel2.TabIndex = 31
        '
        'cmdHELP
        '
        Me.cmdHELP.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdHELP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHELP.ForeColor = System.Drawing.Color.White
        Me.cmdHELP.Location = New System.Drawing.Point(317, 85)
        Me.cmdHELP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdHELP.Name = "cmdHELP"
        Me.cmdHELP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHELP.Size = New System.Drawing.Size(29, 25)
        Me.cmdHELP.TabIndex = 30
        Me.cmdHELP.Text = "?"
        Me.cmdHELP.UseVisualStyleBackColor = False
        '
        'chkUncoded
        '
        Me.chkUncoded.BackColor = System.Drawing.Color.White
        Me.chkUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncoded.Location = New System.Drawing.Point(9, 89)
        Me.chkUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUncoded.Name = "chkUncoded"
        Me.chkUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncoded.Size = New System.Drawing.Size(300, 21)
        Me.chkUncoded.TabIndex = 29
        Me.chkUncoded.Text = "Only Unsorted Records"
        Me.chkUncoded.UseVisualStyleBackColor = False
        '
        'chkUNK
        '
        Me.chkUNK.BackColor = System.Drawing.Color.White
        Me.chkUNK.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUNK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUNK.Location = New System.Drawing.Point(177, 49)
        Me.chkUNK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUNK.Name = "chkUNK"
        Me.chkUNK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUNK.Size = New System.Drawing.Size(160, 21)
        Me.chkUNK.TabIndex = 14
        Me.chkUNK.Text = "Unknown"
        Me.chkUNK.UseVisualStyleBackColor = False
        '
        'chkUK
        '
        Me.chkUK.BackColor = System.Drawing.Color.White
        Me.chkUK.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUK.Location = New System.Drawing.Point(177, 20)
        Me.chkUK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUK.Name = "chkUK"
        Me.chkUK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUK.Size = New System.Drawing.Size(160, 21)
        Me.chkUK.TabIndex = 13
        Me.chkUK.Text = "U.K."
        Me.chkUK.UseVisualStyleBackColor = False
        '
        'chkCAN
        '
        Me.chkCAN.BackColor = System.Drawing.Color.White
        Me.chkCAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCAN.Location = New System.Drawing.Point(9, 49)
        Me.chkCAN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCAN.Name = "chkCAN"
        Me.chkCAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCAN.Size = New System.Drawing.Size(160, 21)
        Me.chkCAN.TabIndex = 12
        Me.chkCAN.Text = "Canadian"
        Me.chkCAN.UseVisualStyleBackColor = False
        '
        'chkUSA
        '
        Me.chkUSA.BackColor = System.Drawing.Color.White
        Me.chkUSA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUSA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUSA.Location = New System.Drawing.Point(9, 20)
        Me.chkUSA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUSA.Name = "chkUSA"
        Me.chkUSA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUSA.Size = New System.Drawing.Size(160, 21)
        Me.chkUSA.TabIndex = 11
        Me.chkUSA.Text = "American"
        Me.chkUSA.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me.chkDelete)
        Me.Frame3.Controls.Add(Me.txtDelimiter)
        Me.Frame3.Controls.Add(Me.DBType)
        Me.Frame3.Controls.Add(Me.chkSurroundWitQuotes)
        Me.Frame3.Controls.Add(Me.chkExportColumnHeaders)
        Me.Frame3.Controls.Add(Me.lblDelimiter)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(0, 226)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(356, 119)
        Me.Frame3.TabIndex = 19
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Export Types"
        '
        'chkDelete
        '
        Me.chkDelete.BackColor = System.Drawing.Color.White
        Me.chkDelete.Checked = True
        Me.chkDelete.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDelete.Location = New System.Drawing.Point(8, 90)
        Me.chkDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDelete.Size = New System.Drawing.Size(185, 23)
        Me.chkDelete.TabIndex = 31
        Me.chkDelete.Text = "Remove on Export"
        Me.chkDelete.UseVisualStyleBackColor = False
        '
        'txtDelimiter
        '
        Me.txtDelimiter.AcceptsReturn = True
        Me.txtDelimiter.BackColor = System.Drawing.SystemColors.Window
        Me.txtDelimiter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDelimiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDelimiter.Location = New System.Drawing.Point(327, 89)
        Me.txtDelimiter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDelimiter.MaxLength = 1
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDelimiter.Size = New System.Drawing.Size(19, 23)
        Me.txtDelimiter.TabIndex = 23
        Me.txtDelimiter.Text = ";"
        Me.txtDelimiter.Visible = False
        '
        'DBType
        '
        Me.DBType.BackColor = System.Drawing.SystemColors.Window
        Me.DBType.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBType.Location = New System.Drawing.Point(9, 20)
        Me.DBType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DBType.Name = "DBType"
        Me.DBType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBType.Size = New System.Drawing.Size(224, 24)
        Me.DBType.TabIndex = 22
        '
        'chkSurroundWitQuotes
        '
        Me.chkSurroundWitQuotes.BackColor = System.Drawing.Color.White
        Me.chkSurroundWitQuotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSurroundWitQuotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSurroundWitQuotes.Location = New System.Drawing.Point(8, 47)
        Me.chkSurroundWitQuotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSurroundWitQuotes.Name = "chkSurroundWitQuotes"
        Me.chkSurroundWitQuotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSurroundWitQuotes.Size = New System.Drawing.Size(281, 21)
        Me.chkSurroundWitQuotes.TabIndex = 21
        Me.chkSurroundWitQuotes.Text = "Surround all fields With Quotes"
        Me.chkSurroundWitQuotes.UseVisualStyleBackColor = False
        Me.chkSurroundWitQuotes.Visible = False
        '
        'chkExportColumnHeaders
        '
        Me.chkExportColumnHeaders.BackColor = System.Drawing.Color.White
        Me.chkExportColumnHeaders.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportColumnHeaders.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportColumnHeaders.Location = New System.Drawing.Point(8, 69)
        Me.chkExportColumnHeaders.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExportColumnHeaders.Name = "chkExportColumnHeaders"
        Me.chkExportColumnHeaders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportColumnHeaders.Size = New System.Drawing.Size(299, 21)
        Me.chkExportColumnHeaders.TabIndex = 20
        Me.chkExportColumnHeaders.Text = "Export Column Headers"
        Me.chkExportColumnHeaders.UseVisualStyleBackColor = False
        '
        'lblDelimiter
        '
        Me.lblDelimiter.BackColor = System.Drawing.Color.White
        Me.lblDelimiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelimiter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDelimiter.Location = New System.Drawing.Point(196, 89)
        Me.lblDelimiter.Name = "lblDelimiter"
        Me.lblDelimiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelimiter.Size = New System.Drawing.Size(133, 21)
        Me.lblDelimiter.TabIndex = 24
        Me.lblDelimiter.Text = "Specify Delimiter"
        Me.lblDelimiter.Visible = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.White
        Me.Frame4.Controls.Add(Me.optWindows)
        Me.Frame4.Controls.Add(Me.optDos)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(0, 354)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(225, 70)
        Me.Frame4.TabIndex = 16
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Exported Character Set"
        '
        'optWindows
        '
        Me.optWindows.BackColor = System.Drawing.Color.White
        Me.optWindows.Checked = True
        Me.optWindows.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWindows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWindows.Location = New System.Drawing.Point(9, 20)
        Me.optWindows.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optWindows.Name = "optWindows"
        Me.optWindows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optWindows.Size = New System.Drawing.Size(197, 21)
        Me.optWindows.TabIndex = 18
        Me.optWindows.TabStop = True
        Me.optWindows.Text = "Windows (Ansi)"
        Me.optWindows.UseVisualStyleBackColor = False
        '
        'optDos
        '
        Me.optDos.BackColor = System.Drawing.Color.White
        Me.optDos.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDos.Location = New System.Drawing.Point(9, 39)
        Me.optDos.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optDos.Name = "optDos"
        Me.optDos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDos.Size = New System.Drawing.Size(197, 21)
        Me.optDos.TabIndex = 17
        Me.optDos.TabStop = True
        Me.optDos.Text = "Dos (Oem)"
        Me.optDos.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.Color.White
        Me.cmdExit.Location = New System.Drawing.Point(243, 394)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(104, 31)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "&Cancel"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(243, 354)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(104, 31)
        Me.cmdSave.TabIndex = 15
        Me.cmdSave.Text = "&Export"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'FormSplitDatabase2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(362, 428)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSave)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSplitDatabase2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Split Database"
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
#End Region
End Class
