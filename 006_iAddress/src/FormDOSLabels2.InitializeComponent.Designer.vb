Partial Class FormDOSLabels2
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkIgnoreBlankLines = New System.Windows.Forms.CheckBox()
        Me.chkIncludeUncoded = New System.Windows.Forms.CheckBox()
        Me.chkDoubleSpace = New System.Windows.Forms.CheckBox()
        Me.cmdPrintCurrent = New System.Windows.Forms.Button()
        Me.cmdLeft = New System.Windows.Forms.Button()
        Me.cmdRight = New System.Windows.Forms.Button()
        Me.cmdSortOrder = New System.Windows.Forms.Button()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me._cmbRight_8 = New System.Windows.Forms.ComboBox()
        Me._cmbRight_7 = New System.Windows.Forms.ComboBox()
        Me._cmbRight_6 = New System.Windows.Forms.ComboBox()
        Me._cmbRight_5 = New System.Windows.Forms.ComboBox()
        Me._cmbRight_4 = New System.Windows.Forms.ComboBox()
        Me._cmbRight_3 = New System.Windows.Forms.ComboBox()
        Me._cmbRight_2 = New System.Windows.Forms.ComboBox()
        Me._cmbRight_1 = New System.Windows.Forms.ComboBox()
        Me._cmbRight_0 = New System.Windows.Forms.ComboBox()
        Me.DBPos = New System.Windows.Forms.HScrollBar()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.txtShowAddress = New System.Windows.Forms.TextBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.cmdDefaultFields = New System.Windows.Forms.Button()
        Me.cmdlClearAll = New System.Windows.Forms.Button()
        Me._cmbLeft_26 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_25 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_24 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_23 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_22 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_21 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_20 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_19 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_18 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_17 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_16 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_15 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_14 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_13 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_12 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_11 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_10 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_9 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_8 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_7 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_6 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_5 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_4 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_3 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_2 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_1 = New System.Windows.Forms.ComboBox()
        Me._cmbLeft_0 = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblfnam = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.txtTopMargin = New System.Windows.Forms.TextBox()
        Me.txtLabelAcross = New System.Windows.Forms.TextBox()
        Me.txtLabelWidth = New System.Windows.Forms.TextBox()
        Me.txtLinesPerLabel = New System.Windows.Forms.TextBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._txtLabelPos_3 = New System.Windows.Forms.TextBox()
        Me._txtLabelPos_2 = New System.Windows.Forms.TextBox()
        Me._txtLabelPos_1 = New System.Windows.Forms.TextBox()
        Me._txtLabelPos_0 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.opt8Line = New System.Windows.Forms.RadioButton()
        Me.opt6Line = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.opt17Char = New System.Windows.Forms.RadioButton()
        Me.opt12Char = New System.Windows.Forms.RadioButton()
        Me.opt10Char = New System.Windows.Forms.RadioButton()
        Me.FrameTemplates = New System.Windows.Forms.GroupBox()
        Me.cmbTemplates = New System.Windows.Forms.ComboBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.lblRecordNumber = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.FrameTemplates.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkIgnoreBlankLines
        '
        Me.chkIgnoreBlankLines.BackColor = System.Drawing.Color.White
        Me.chkIgnoreBlankLines.Checked = True
        Me.chkIgnoreBlankLines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreBlankLines.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIgnoreBlankLines.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIgnoreBlankLines.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIgnoreBlankLines.Location = New System.Drawing.Point(629, 603)
        Me.chkIgnoreBlankLines.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIgnoreBlankLines.Name = "chkIgnoreBlankLines"
        Me.chkIgnoreBlankLines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIgnoreBlankLines.Size = New System.Drawing.Size(161, 42)
        Me.chkIgnoreBlankLines.TabIndex = 95
        Me.chkIgnoreBlankLines.Text = "Ignore Blank Lines"
        Me.chkIgnoreBlankLines.UseVisualStyleBackColor = False
        '
        'chkIncludeUncoded
        '
        Me.chkIncludeUncoded.BackColor = System.Drawing.Color.White
        Me.chkIncludeUncoded.Checked = True
        Me.chkIncludeUncoded.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeUncoded.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncludeUncoded.Location = New System.Drawing.Point(629, 561)
        Me.chkIncludeUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIncludeUncoded.Name = "chkIncludeUncoded"
        Me.chkIncludeUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeUncoded.Size = New System.Drawing.Size(161, 42)
        Me.chkIncludeUncoded.TabIndex = 88
        Me.chkIncludeUncoded.Text = "Include Uncoded"
        Me.chkIncludeUncoded.UseVisualStyleBackColor = False
        '
        'chkDoubleSpace
        '
        Me.chkDoubleSpace.BackColor = System.Drawing.Color.White
        Me.chkDoubleSpace.Checked = True
        Me.chkDoubleSpace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDoubleSpace.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDoubleSpace.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoubleSpace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDoubleSpace.Location = New System.Drawing.Point(629, 511)
        Me.chkDoubleSpace.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDoubleSpace.Name = "chkDoubleSpace"
        Me.chkDoubleSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDoubleSpace.Size = New System.Drawing.Size(161, 50)
        Me.chkDoubleSpace.TabIndex = 84
        Me.chkDoubleSpace.Text = "Double space between Prov and PC"
        Me.chkDoubleSpace.UseVisualStyleBackColor = False
        '
        'cmdPrintCurrent
        '
        Me.cmdPrintCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPrintCurrent.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrintCurrent.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintCurrent.ForeColor = System.Drawing.Color.White
        Me.cmdPrintCurrent.Location = New System.Drawing.Point(109, 653)
        Me.cmdPrintCurrent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrintCurrent.Name = "cmdPrintCurrent"
        Me.cmdPrintCurrent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintCurrent.Size = New System.Drawing.Size(94, 41)
        Me.cmdPrintCurrent.TabIndex = 70
        Me.cmdPrintCurrent.Text = "Print Current"
        Me.cmdPrintCurrent.UseVisualStyleBackColor = False
        '
        'cmdLeft
        '
        Me.cmdLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLeft.ForeColor = System.Drawing.Color.White
        Me.cmdLeft.Location = New System.Drawing.Point(14, 470)
        Me.cmdLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdLeft.Name = "cmdLeft"
        Me.cmdLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLeft.Size = New System.Drawing.Size(20, 25)
        Me.cmdLeft.TabIndex = 69
        Me.cmdLeft.Text = "<"
        Me.cmdLeft.UseVisualStyleBackColor = False
        Me.cmdLeft.Visible = False
        '
        'cmdRight
        '
        Me.cmdRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRight.ForeColor = System.Drawing.Color.White
        Me.cmdRight.Location = New System.Drawing.Point(770, 470)
        Me.cmdRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRight.Name = "cmdRight"
        Me.cmdRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRight.Size = New System.Drawing.Size(20, 25)
        Me.cmdRight.TabIndex = 68
        Me.cmdRight.Text = ">"
        Me.cmdRight.UseVisualStyleBackColor = False
        Me.cmdRight.Visible = False
        '
        'cmdSortOrder
        '
        Me.cmdSortOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSortOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSortOrder.ForeColor = System.Drawing.Color.White
        Me.cmdSortOrder.Location = New System.Drawing.Point(639, 304)
        Me.cmdSortOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSortOrder.Name = "cmdSortOrder"
        Me.cmdSortOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSortOrder.Size = New System.Drawing.Size(150, 31)
        Me.cmdSortOrder.TabIndex = 67
        Me.cmdSortOrder.Text = "Sort &Order"
        Me.cmdSortOrder.UseVisualStyleBackColor = False
        '
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSearch.ForeColor = System.Drawing.Color.White
        Me.cmdSearch.Location = New System.Drawing.Point(481, 304)
        Me.cmdSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSearch.Size = New System.Drawing.Size(150, 31)
        Me.cmdSearch.TabIndex = 66
        Me.cmdSearch.Text = "&Search"
        Me.cmdSearch.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.White
        Me.Frame6.Controls.Add(Me._cmbRight_8)
        Me.Frame6.Controls.Add(Me._cmbRight_7)
        Me.Frame6.Controls.Add(Me._cmbRight_6)
        Me.Frame6.Controls.Add(Me._cmbRight_5)
        Me.Frame6.Controls.Add(Me._cmbRight_4)
        Me.Frame6.Controls.Add(Me._cmbRight_3)
        Me.Frame6.Controls.Add(Me._cmbRight_2)
        Me.Frame6.Controls.Add(Me._cmbRight_1)
        Me.Frame6.Controls.Add(Me._cmbRight_0)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(642, 0)
        Me.Frame6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(151, 300)
        Me.Frame6.TabIndex = 32
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Select Right Fields"
        '
        '_cmbRight_8
        '
        Me._cmbRight_8.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_8.Location = New System.Drawing.Point(9, 267)
        Me._cmbRight_8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_8.Name = "_cmbRight_8"
        Me._cmbRight_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_8.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_8.TabIndex = 83
        '
        '_cmbRight_7
        '
        Me._cmbRight_7.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_7.Location = New System.Drawing.Point(9, 236)
        Me._cmbRight_7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_7.Name = "_cmbRight_7"
        Me._cmbRight_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_7.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_7.TabIndex = 63
        '
        '_cmbRight_6
        '
        Me._cmbRight_6.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_6.Location = New System.Drawing.Point(9, 205)
        Me._cmbRight_6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_6.Name = "_cmbRight_6"
        Me._cmbRight_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_6.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_6.TabIndex = 62
        '
        '_cmbRight_5
        '
        Me._cmbRight_5.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_5.Location = New System.Drawing.Point(9, 174)
        Me._cmbRight_5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_5.Name = "_cmbRight_5"
        Me._cmbRight_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_5.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_5.TabIndex = 61
        '
        '_cmbRight_4
        '
        Me._cmbRight_4.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_4.Location = New System.Drawing.Point(9, 143)
        Me._cmbRight_4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_4.Name = "_cmbRight_4"
        Me._cmbRight_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_4.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_4.TabIndex = 60
        '
        '_cmbRight_3
        '
        Me._cmbRight_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_3.Location = New System.Drawing.Point(9, 112)
        Me._cmbRight_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_3.Name = "_cmbRight_3"
        Me._cmbRight_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_3.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_3.TabIndex = 59
        '
        '_cmbRight_2
        '
        Me._cmbRight_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_2.Location = New System.Drawing.Point(9, 81)
        Me._cmbRight_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_2.Name = "_cmbRight_2"
        Me._cmbRight_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_2.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_2.TabIndex = 58
        '
        '_cmbRight_1
        '
        Me._cmbRight_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_1.Location = New System.Drawing.Point(9, 50)
        Me._cmbRight_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_1.Name = "_cmbRight_1"
        Me._cmbRight_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_1.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_1.TabIndex = 34
        '
        '_cmbRight_0
        '
        Me._cmbRight_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbRight_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbRight_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbRight_0.Location = New System.Drawing.Point(9, 19)
        Me._cmbRight_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbRight_0.Name = "_cmbRight_0"
        Me._cmbRight_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbRight_0.Size = New System.Drawing.Size(131, 24)
        Me._cmbRight_0.TabIndex = 33
        '
        'DBPos
        '
        Me.DBPos.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBPos.LargeChange = 1
        Me.DBPos.Location = New System.Drawing.Point(14, 470)
        Me.DBPos.Maximum = 32767
        Me.DBPos.Name = "DBPos"
        Me.DBPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBPos.Size = New System.Drawing.Size(776, 25)
        Me.DBPos.TabIndex = 31
        Me.DBPos.TabStop = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.Color.White
        Me.cmdPrint.Location = New System.Drawing.Point(9, 653)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(94, 41)
        Me.cmdPrint.TabIndex = 27
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.ForeColor = System.Drawing.Color.White
        Me.cmdExit.Location = New System.Drawing.Point(695, 653)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(94, 41)
        Me.cmdExit.TabIndex = 26
        Me.cmdExit.Text = "&Cancel"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'txtShowAddress
        '
        Me.txtShowAddress.AcceptsReturn = True
        Me.txtShowAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtShowAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtShowAddress.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShowAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtShowAddress.Location = New System.Drawing.Point(14, 337)
        Me.txtShowAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtShowAddress.MaxLength = 0
        Me.txtShowAddress.Multiline = True
        Me.txtShowAddress.Name = "txtShowAddress"
        Me.txtShowAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtShowAddress.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtShowAddress.Size = New System.Drawing.Size(775, 128)
        Me.txtShowAddress.TabIndex = 25
        Me.txtShowAddress.WordWrap = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.White
        Me.Frame5.Controls.Add(Me.cmdDefaultFields)
        Me.Frame5.Controls.Add(Me.cmdlClearAll)
        Me.Frame5.Controls.Add(Me._cmbLeft_26)
        Me.Frame5.Controls.Add(Me._cmbLeft_25)
        Me.Frame5.Controls.Add(Me._cmbLeft_24)
        Me.Frame5.Controls.Add(Me._cmbLeft_23)
        Me.Frame5.Controls.Add(Me._cmbLeft_22)
        Me.Frame5.Controls.Add(Me._cmbLeft_21)
        Me.Frame5.Controls.Add(Me._cmbLeft_20)
        Me.Frame5.Controls.Add(Me._cmbLeft_19)
        Me.Frame5.Controls.Add(Me._cmbLeft_18)
        Me.Frame5.Controls.Add(Me._cmbLeft_17)
        Me.Frame5.Controls.Add(Me._cmbLeft_16)
        Me.Frame5.Controls.Add(Me._cmbLeft_15)
        Me.Frame5.Controls.Add(Me._cmbLeft_14)
        Me.Frame5.Controls.Add(Me._cmbLeft_13)
        Me.Frame5.Controls.Add(Me._cmbLeft_12)
        Me.Frame5.Controls.Add(Me._cmbLeft_11)
        Me.Frame5.Controls.Add(Me._cmbLeft_10)
        Me.Frame5.Controls.Add(Me._cmbLeft_9)
        Me.Frame5.Controls.Add(Me._cmbLeft_8)
        Me.Frame5.Controls.Add(Me._cmbLeft_7)
        Me.Frame5.Controls.Add(Me._cmbLeft_6)
        Me.Frame5.Controls.Add(Me._cmbLeft_5)
        Me.Frame5.Controls.Add(Me._cmbLeft_4)
        Me.Frame5.Controls.Add(Me._cmbLeft_3)
        Me.Frame5.Controls.Add(Me._cmbLeft_2)
        Me.Frame5.Controls.Add(Me._cmbLeft_1)
        Me.Frame5.Controls.Add(Me._cmbLeft_0)
        Me.Frame5.Controls.Add(Me.Label18)
        Me.Frame5.Controls.Add(Me.Label17)
        Me.Frame5.Controls.Add(Me.Label16)
        Me.Frame5.Controls.Add(Me.Label15)
        Me.Frame5.Controls.Add(Me.Label14)
        Me.Frame5.Controls.Add(Me.Label13)
        Me.Frame5.Controls.Add(Me.Label12)
        Me.Frame5.Controls.Add(Me.Label11)
        Me.Frame5.Controls.Add(Me.Label10)
        Me.Frame5.Controls.Add(Me.lblfnam)
        Me.Frame5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(0, 0)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(633, 300)
        Me.Frame5.TabIndex = 22
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Select Left Fields"
        '
        'cmdDefaultFields
        '
        Me.cmdDefaultFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDefaultFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefaultFields.ForeColor = System.Drawing.Color.White
        Me.cmdDefaultFields.Location = New System.Drawing.Point(42, 246)
        Me.cmdDefaultFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDefaultFields.Name = "cmdDefaultFields"
        Me.cmdDefaultFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefaultFields.Size = New System.Drawing.Size(90, 50)
        Me.cmdDefaultFields.TabIndex = 86
        Me.cmdDefaultFields.Text = "Mapped Fields"
        Me.cmdDefaultFields.UseVisualStyleBackColor = False
        '
        'cmdlClearAll
        '
        Me.cmdlClearAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdlClearAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdlClearAll.ForeColor = System.Drawing.Color.White
        Me.cmdlClearAll.Location = New System.Drawing.Point(42, 187)
        Me.cmdlClearAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdlClearAll.Name = "cmdlClearAll"
        Me.cmdlClearAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdlClearAll.Size = New System.Drawing.Size(90, 50)
        Me.cmdlClearAll.TabIndex = 85
        Me.cmdlClearAll.Text = "Clear All"
        Me.cmdlClearAll.UseVisualStyleBackColor = False
        '
        '_cmbLeft_26
        '
        Me._cmbLeft_26.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_26.Location = New System.Drawing.Point(495, 267)
        Me._cmbLeft_26.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_26.Name = "_cmbLeft_26"
        Me._cmbLeft_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_26.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_26.TabIndex = 82
        '
        '_cmbLeft_25
        '
        Me._cmbLeft_25.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_25.Location = New System.Drawing.Point(349, 267)
        Me._cmbLeft_25.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_25.Name = "_cmbLeft_25"
        Me._cmbLeft_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_25.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_25.TabIndex = 81
        '
        '_cmbLeft_24
        '
        Me._cmbLeft_24.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_24.Location = New System.Drawing.Point(199, 267)
        Me._cmbLeft_24.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_24.Name = "_cmbLeft_24"
        Me._cmbLeft_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_24.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_24.TabIndex = 80
        '
        '_cmbLeft_23
        '
        Me._cmbLeft_23.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_23.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_23.Location = New System.Drawing.Point(495, 236)
        Me._cmbLeft_23.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_23.Name = "_cmbLeft_23"
        Me._cmbLeft_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_23.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_23.TabIndex = 57
        '
        '_cmbLeft_22
        '
        Me._cmbLeft_22.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_22.Location = New System.Drawing.Point(349, 236)
        Me._cmbLeft_22.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_22.Name = "_cmbLeft_22"
        Me._cmbLeft_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_22.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_22.TabIndex = 56
        '
        '_cmbLeft_21
        '
        Me._cmbLeft_21.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_21.Location = New System.Drawing.Point(199, 236)
        Me._cmbLeft_21.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_21.Name = "_cmbLeft_21"
        Me._cmbLeft_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_21.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_21.TabIndex = 55
        '
        '_cmbLeft_20
        '
        Me._cmbLeft_20.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_20.Location = New System.Drawing.Point(495, 205)
        Me._cmbLeft_20.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_20.Name = "_cmbLeft_20"
        Me._cmbLeft_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_20.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_20.TabIndex = 54
        '
        '_cmbLeft_19
        '
        Me._cmbLeft_19.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_19.Location = New System.Drawing.Point(349, 205)
        Me._cmbLeft_19.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_19.Name = "_cmbLeft_19"
        Me._cmbLeft_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_19.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_19.TabIndex = 53
        '
        '_cmbLeft_18
        '
        Me._cmbLeft_18.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_18.Location = New System.Drawing.Point(199, 205)
        Me._cmbLeft_18.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_18.Name = "_cmbLeft_18"
        Me._cmbLeft_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_18.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_18.TabIndex = 52
        '
        '_cmbLeft_17
        '
        Me._cmbLeft_17.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_17.Location = New System.Drawing.Point(495, 174)
        Me._cmbLeft_17.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_17.Name = "_cmbLeft_17"
        Me._cmbLeft_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_17.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_17.TabIndex = 51
        '
        '_cmbLeft_16
        '
        Me._cmbLeft_16.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_16.Location = New System.Drawing.Point(349, 174)
        Me._cmbLeft_16.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_16.Name = "_cmbLeft_16"
        Me._cmbLeft_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_16.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_16.TabIndex = 50
        '
        '_cmbLeft_15
        '
        Me._cmbLeft_15.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_15.Location = New System.Drawing.Point(199, 174)
        Me._cmbLeft_15.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_15.Name = "_cmbLeft_15"
        Me._cmbLeft_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_15.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_15.TabIndex = 49
        '
        '_cmbLeft_14
        '
        Me._cmbLeft_14.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_14.Location = New System.Drawing.Point(495, 143)
        Me._cmbLeft_14.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_14.Name = "_cmbLeft_14"
        Me._cmbLeft_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_14.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_14.TabIndex = 48
        '
        '_cmbLeft_13
        '
        Me._cmbLeft_13.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_13.Location = New System.Drawing.Point(349, 143)
        Me._cmbLeft_13.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_13.Name = "_cmbLeft_13"
        Me._cmbLeft_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_13.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_13.TabIndex = 47
        '
        '_cmbLeft_12
        '
        Me._cmbLeft_12.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_12.Location = New System.Drawing.Point(199, 143)
        Me._cmbLeft_12.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_12.Name = "_cmbLeft_12"
        Me._cmbLeft_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_12.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_12.TabIndex = 46
        '
        '_cmbLeft_11
        '
        Me._cmbLeft_11.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_11.Location = New System.Drawing.Point(495, 112)
        Me._cmbLeft_11.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_11.Name = "_cmbLeft_11"
        Me._cmbLeft_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_11.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_11.TabIndex = 45
        '
        '_cmbLeft_10
        '
        Me._cmbLeft_10.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_10.Location = New System.Drawing.Point(349, 112)
        Me._cmbLeft_10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_10.Name = "_cmbLeft_10"
        Me._cmbLeft_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_10.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_10.TabIndex = 44
        '
        '_cmbLeft_9
        '
        Me._cmbLeft_9.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_9.Location = New System.Drawing.Point(199, 112)
        Me._cmbLeft_9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_9.Name = "_cmbLeft_9"
        Me._cmbLeft_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_9.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_9.TabIndex = 43
        '
        '_cmbLeft_8
        '
        Me._cmbLeft_8.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_8.Location = New System.Drawing.Point(495, 81)
        Me._cmbLeft_8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_8.Name = "_cmbLeft_8"
        Me._cmbLeft_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_8.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_8.TabIndex = 42
        '
        '_cmbLeft_7
        '
        Me._cmbLeft_7.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_7.Location = New System.Drawing.Point(349, 81)
        Me._cmbLeft_7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_7.Name = "_cmbLeft_7"
        Me._cmbLeft_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_7.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_7.TabIndex = 41
        '
        '_cmbLeft_6
        '
        Me._cmbLeft_6.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_6.Location = New System.Drawing.Point(199, 81)
        Me._cmbLeft_6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_6.Name = "_cmbLeft_6"
        Me._cmbLeft_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_6.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_6.TabIndex = 40
        '
        '_cmbLeft_5
        '
        Me._cmbLeft_5.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_5.Location = New System.Drawing.Point(495, 50)
        Me._cmbLeft_5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_5.Name = "_cmbLeft_5"
        Me._cmbLeft_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_5.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_5.TabIndex = 39
        '
        '_cmbLeft_4
        '
        Me._cmbLeft_4.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_4.Location = New System.Drawing.Point(349, 50)
        Me._cmbLeft_4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_4.Name = "_cmbLeft_4"
        Me._cmbLeft_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_4.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_4.TabIndex = 38
        '
        '_cmbLeft_3
        '
        Me._cmbLeft_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_3.Location = New System.Drawing.Point(199, 50)
        Me._cmbLeft_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_3.Name = "_cmbLeft_3"
        Me._cmbLeft_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_3.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_3.TabIndex = 37
        '
        '_cmbLeft_2
        '
        Me._cmbLeft_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_2.Location = New System.Drawing.Point(495, 19)
        Me._cmbLeft_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_2.Name = "_cmbLeft_2"
        Me._cmbLeft_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_2.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_2.TabIndex = 36
        '
        '_cmbLeft_1
        '
        Me._cmbLeft_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_1.Location = New System.Drawing.Point(349, 19)
        Me._cmbLeft_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_1.Name = "_cmbLeft_1"
        Me._cmbLeft_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_1.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_1.TabIndex = 35
        '
        '_cmbLeft_0
        '
        Me._cmbLeft_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbLeft_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbLeft_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmbLeft_0.Location = New System.Drawing.Point(199, 19)
        Me._cmbLeft_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._cmbLeft_0.Name = "_cmbLeft_0"
        Me._cmbLeft_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbLeft_0.Size = New System.Drawing.Size(131, 24)
        Me._cmbLeft_0.TabIndex = 23
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(181, 269)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(10, 21)
        Me.Label18.TabIndex = 79
        Me.Label18.Text = "9"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(181, 238)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(10, 21)
        Me.Label17.TabIndex = 78
        Me.Label17.Text = "8"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(181, 207)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(10, 21)
        Me.Label16.TabIndex = 77
        Me.Label16.Text = "7"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(181, 176)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(10, 21)
        Me.Label15.TabIndex = 76
        Me.Label15.Text = "6"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(181, 145)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(10, 21)
        Me.Label14.TabIndex = 75
        Me.Label14.Text = "5"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(181, 114)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(10, 21)
        Me.Label13.TabIndex = 74
        Me.Label13.Text = "4"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(181, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(10, 21)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "3"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(181, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(10, 21)
        Me.Label11.TabIndex = 72
        Me.Label11.Text = "2"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(181, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(10, 21)
        Me.Label10.TabIndex = 71
        Me.Label10.Text = "1"
        '
        'lblfnam
        '
        Me.lblfnam.BackColor = System.Drawing.Color.White
        Me.lblfnam.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblfnam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblfnam.Location = New System.Drawing.Point(9, 20)
        Me.lblfnam.Name = "lblfnam"
        Me.lblfnam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblfnam.Size = New System.Drawing.Size(164, 25)
        Me.lblfnam.TabIndex = 24
        Me.lblfnam.Text = "Address"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.White
        Me.Frame4.Controls.Add(Me.txtTopMargin)
        Me.Frame4.Controls.Add(Me.txtLabelAcross)
        Me.Frame4.Controls.Add(Me.txtLabelWidth)
        Me.Frame4.Controls.Add(Me.txtLinesPerLabel)
        Me.Frame4.Controls.Add(Me.Frame3)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Controls.Add(Me.Label8)
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(170, 511)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(440, 134)
        Me.Frame4.TabIndex = 7
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Label Setup"
        '
        'txtTopMargin
        '
        Me.txtTopMargin.AcceptsReturn = True
        Me.txtTopMargin.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopMargin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTopMargin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTopMargin.Location = New System.Drawing.Point(224, 16)
        Me.txtTopMargin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTopMargin.MaxLength = 0
        Me.txtTopMargin.Name = "txtTopMargin"
        Me.txtTopMargin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTopMargin.Size = New System.Drawing.Size(38, 23)
        Me.txtTopMargin.TabIndex = 21
        Me.txtTopMargin.Text = "0"
        Me.txtTopMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLabelAcross
        '
        Me.txtLabelAcross.AcceptsReturn = True
        Me.txtLabelAcross.BackColor = System.Drawing.SystemColors.Window
        Me.txtLabelAcross.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLabelAcross.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabelAcross.Location = New System.Drawing.Point(224, 103)
        Me.txtLabelAcross.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLabelAcross.MaxLength = 0
        Me.txtLabelAcross.Name = "txtLabelAcross"
        Me.txtLabelAcross.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLabelAcross.Size = New System.Drawing.Size(38, 23)
        Me.txtLabelAcross.TabIndex = 19
        Me.txtLabelAcross.Text = "1"
        Me.txtLabelAcross.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLabelWidth
        '
        Me.txtLabelWidth.AcceptsReturn = True
        Me.txtLabelWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtLabelWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLabelWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabelWidth.Location = New System.Drawing.Point(224, 75)
        Me.txtLabelWidth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLabelWidth.MaxLength = 0
        Me.txtLabelWidth.Name = "txtLabelWidth"
        Me.txtLabelWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLabelWidth.Size = New System.Drawing.Size(38, 23)
        Me.txtLabelWidth.TabIndex = 18
        Me.txtLabelWidth.Text = "40"
        Me.txtLabelWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLinesPerLabel
        '
        Me.txtLinesPerLabel.AcceptsReturn = True
        Me.txtLinesPerLabel.BackColor = System.Drawing.SystemColors.Window
        Me.txtLinesPerLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLinesPerLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLinesPerLabel.Location = New System.Drawing.Point(224, 47)
        Me.txtLinesPerLabel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLinesPerLabel.MaxLength = 0
        Me.txtLinesPerLabel.Name = "txtLinesPerLabel"
        Me.txtLinesPerLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLinesPerLabel.Size = New System.Drawing.Size(38, 23)
        Me.txtLinesPerLabel.TabIndex = 17
        Me.txtLinesPerLabel.Text = "9"
        Me.txtLinesPerLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.White
        Me.Frame3.Controls.Add(Me._txtLabelPos_3)
        Me.Frame3.Controls.Add(Me._txtLabelPos_2)
        Me.Frame3.Controls.Add(Me._txtLabelPos_1)
        Me.Frame3.Controls.Add(Me._txtLabelPos_0)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(271, 10)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(166, 100)
        Me.Frame3.TabIndex = 9
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Label Starting Position"
        '
        '_txtLabelPos_3
        '
        Me._txtLabelPos_3.AcceptsReturn = True
        Me._txtLabelPos_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtLabelPos_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabelPos_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabelPos_3.Location = New System.Drawing.Point(106, 66)
        Me._txtLabelPos_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtLabelPos_3.MaxLength = 0
        Me._txtLabelPos_3.Name = "_txtLabelPos_3"
        Me._txtLabelPos_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabelPos_3.Size = New System.Drawing.Size(47, 23)
        Me._txtLabelPos_3.TabIndex = 30
        Me._txtLabelPos_3.Text = "151"
        Me._txtLabelPos_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtLabelPos_2
        '
        Me._txtLabelPos_2.AcceptsReturn = True
        Me._txtLabelPos_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtLabelPos_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabelPos_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabelPos_2.Location = New System.Drawing.Point(106, 37)
        Me._txtLabelPos_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtLabelPos_2.MaxLength = 0
        Me._txtLabelPos_2.Name = "_txtLabelPos_2"
        Me._txtLabelPos_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabelPos_2.Size = New System.Drawing.Size(47, 23)
        Me._txtLabelPos_2.TabIndex = 29
        Me._txtLabelPos_2.Text = "101"
        Me._txtLabelPos_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtLabelPos_1
        '
        Me._txtLabelPos_1.AcceptsReturn = True
        Me._txtLabelPos_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtLabelPos_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabelPos_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabelPos_1.Location = New System.Drawing.Point(33, 66)
        Me._txtLabelPos_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtLabelPos_1.MaxLength = 0
        Me._txtLabelPos_1.Name = "_txtLabelPos_1"
        Me._txtLabelPos_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabelPos_1.Size = New System.Drawing.Size(47, 23)
        Me._txtLabelPos_1.TabIndex = 28
        Me._txtLabelPos_1.Text = "51"
        Me._txtLabelPos_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtLabelPos_0
        '
        Me._txtLabelPos_0.AcceptsReturn = True
        Me._txtLabelPos_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtLabelPos_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabelPos_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabelPos_0.Location = New System.Drawing.Point(33, 37)
        Me._txtLabelPos_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._txtLabelPos_0.MaxLength = 0
        Me._txtLabelPos_0.Name = "_txtLabelPos_0"
        Me._txtLabelPos_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabelPos_0.Size = New System.Drawing.Size(47, 23)
        Me._txtLabelPos_0.TabIndex = 10
        Me._txtLabelPos_0.Text = "1"
        Me._txtLabelPos_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(18, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(20, 21)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(18, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(29, 21)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "2"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(90, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(20, 21)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "3"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(90, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(29, 21)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "4"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(206, 21)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Top Margin (# of lines)"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(206, 21)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Labels Across (1 to 4)"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(9, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(206, 21)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Label Width"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(206, 21)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Lines Per Label"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.opt8Line)
        Me.Frame2.Controls.Add(Me.opt6Line)
        Me.Frame2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 580)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(155, 50)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Lines Per Inch"
        '
        'opt8Line
        '
        Me.opt8Line.BackColor = System.Drawing.Color.White
        Me.opt8Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt8Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt8Line.Location = New System.Drawing.Point(65, 20)
        Me.opt8Line.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.opt8Line.Name = "opt8Line"
        Me.opt8Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt8Line.Size = New System.Drawing.Size(48, 21)
        Me.opt8Line.TabIndex = 6
        Me.opt8Line.TabStop = True
        Me.opt8Line.Text = "8"
        Me.opt8Line.UseVisualStyleBackColor = False
        '
        'opt6Line
        '
        Me.opt6Line.BackColor = System.Drawing.Color.White
        Me.opt6Line.Checked = True
        Me.opt6Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt6Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt6Line.Location = New System.Drawing.Point(9, 20)
        Me.opt6Line.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.opt6Line.Name = "opt6Line"
        Me.opt6Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt6Line.Size = New System.Drawing.Size(48, 21)
        Me.opt6Line.TabIndex = 5
        Me.opt6Line.TabStop = True
        Me.opt6Line.Text = "6"
        Me.opt6Line.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.opt17Char)
        Me.Frame1.Controls.Add(Me.opt12Char)
        Me.Frame1.Controls.Add(Me.opt10Char)
        Me.Frame1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 511)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(155, 50)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Characters Per Inch"
        '
        'opt17Char
        '
        Me.opt17Char.BackColor = System.Drawing.Color.White
        Me.opt17Char.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt17Char.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt17Char.Location = New System.Drawing.Point(105, 20)
        Me.opt17Char.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.opt17Char.Name = "opt17Char"
        Me.opt17Char.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt17Char.Size = New System.Drawing.Size(47, 21)
        Me.opt17Char.TabIndex = 4
        Me.opt17Char.TabStop = True
        Me.opt17Char.Text = "17"
        Me.opt17Char.UseVisualStyleBackColor = False
        '
        'opt12Char
        '
        Me.opt12Char.BackColor = System.Drawing.Color.White
        Me.opt12Char.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt12Char.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt12Char.Location = New System.Drawing.Point(61, 20)
        Me.opt12Char.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.opt12Char.Name = "opt12Char"
        Me.opt12Char.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt12Char.Size = New System.Drawing.Size(52, 21)
        Me.opt12Char.TabIndex = 3
        Me.opt12Char.TabStop = True
        Me.opt12Char.Text = "12"
        Me.opt12Char.UseVisualStyleBackColor = False
        '
        'opt10Char
        '
        Me.opt10Char.BackColor = System.Drawing.Color.White
        Me.opt10Char.Checked = True
        Me.opt10Char.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt10Char.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt10Char.Location = New System.Drawing.Point(9, 20)
        Me.opt10Char.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.opt10Char.Name = "opt10Char"
        Me.opt10Char.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt10Char.Size = New System.Drawing.Size(66, 21)
        Me.opt10Char.TabIndex = 2
        Me.opt10Char.TabStop = True
        Me.opt10Char.Text = "10"
        Me.opt10Char.UseVisualStyleBackColor = False
        '
        'FrameTemplates
        '
        Me.FrameTemplates.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameTemplates.BackColor = System.Drawing.Color.White
        Me.FrameTemplates.Controls.Add(Me.cmbTemplates)
        Me.FrameTemplates.Controls.Add(Me.cmdSave)
        Me.FrameTemplates.Controls.Add(Me.cmdDelete)
        Me.FrameTemplates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTemplates.Location = New System.Drawing.Point(222, 645)
        Me.FrameTemplates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameTemplates.Name = "FrameTemplates"
        Me.FrameTemplates.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTemplates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTemplates.Size = New System.Drawing.Size(467, 55)
        Me.FrameTemplates.TabIndex = 87
        Me.FrameTemplates.TabStop = False
        Me.FrameTemplates.Text = "Templates"
        '
        'cmbTemplates
        '
        Me.cmbTemplates.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTemplates.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTemplates.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTemplates.Location = New System.Drawing.Point(9, 20)
        Me.cmbTemplates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbTemplates.Name = "cmbTemplates"
        Me.cmbTemplates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTemplates.Size = New System.Drawing.Size(224, 24)
        Me.cmbTemplates.TabIndex = 91
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.Color.White
        Me.cmdSave.Location = New System.Drawing.Point(252, 17)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(104, 31)
        Me.cmdSave.TabIndex = 90
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Location = New System.Drawing.Point(364, 17)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(94, 31)
        Me.cmdDelete.TabIndex = 89
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'lblRecordNumber
        '
        Me.lblRecordNumber.BackColor = System.Drawing.Color.White
        Me.lblRecordNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRecordNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRecordNumber.Location = New System.Drawing.Point(123, 313)
        Me.lblRecordNumber.Name = "lblRecordNumber"
        Me.lblRecordNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRecordNumber.Size = New System.Drawing.Size(150, 21)
        Me.lblRecordNumber.TabIndex = 65
        Me.lblRecordNumber.Text = "Dynamic Number Field"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 314)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 16)
        Me.Label9.TabIndex = 96
        Me.Label9.Text = "Record Number:"
        '
        'FormDOSLabels2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(796, 701)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chkIgnoreBlankLines)
        Me.Controls.Add(Me.chkIncludeUncoded)
        Me.Controls.Add(Me.chkDoubleSpace)
        Me.Controls.Add(Me.cmdPrintCurrent)
        Me.Controls.Add(Me.cmdLeft)
        Me.Controls.Add(Me.cmdRight)
        Me.Controls.Add(Me.cmdSortOrder)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.DBPos)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.txtShowAddress)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.FrameTemplates)
        Me.Controls.Add(Me.lblRecordNumber)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(311, 300)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDOSLabels2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DOS Print Labels Setup"
        Me.Frame6.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.FrameTemplates.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
