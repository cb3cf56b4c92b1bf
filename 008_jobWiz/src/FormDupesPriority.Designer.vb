<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDupesPriority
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
	Public WithEvents lstPriorityOptions As System.Windows.Forms.ListBox
    Public WithEvents cmdPriorityUP As System.Windows.Forms.Button
    Public WithEvents cmdpriorityDown As System.Windows.Forms.Button
    Public WithEvents cmdRemovePriority As System.Windows.Forms.Button
    Public WithEvents cmdRestorePriority As System.Windows.Forms.Button
    Public WithEvents lstPriorityOptionsRemoved As System.Windows.Forms.ListBox
    Public WithEvents cmdPriorityOptionsRestoreUnit As System.Windows.Forms.Button
    Public WithEvents lblPrioritiesRemoved As System.Windows.Forms.Label
    Public WithEvents FrameOptions As System.Windows.Forms.GroupBox
	Public WithEvents cmdFilesMergedUp As System.Windows.Forms.Button
    Public WithEvents cmdFilesMergedDown As System.Windows.Forms.Button
    Public WithEvents lstFilesMerged As System.Windows.Forms.ListBox
    Public WithEvents cmdRemoveFilesMerged As System.Windows.Forms.Button
    Public WithEvents cmdRestoreFilesMerged As System.Windows.Forms.Button
    Public WithEvents lstFilesMergedRemoved As System.Windows.Forms.ListBox
    Public WithEvents cmdFilesMergedResotreUnit As System.Windows.Forms.Button
    Public WithEvents lblFilesRemoved As System.Windows.Forms.Label
    Public WithEvents FrameFilesMerged As System.Windows.Forms.GroupBox
	Public WithEvents lstFieldLength As System.Windows.Forms.ListBox
	Public WithEvents cmdFieldLengthDown As System.Windows.Forms.Button
    Public WithEvents cmdFieldLengthUp As System.Windows.Forms.Button
    Public WithEvents cmdRemoveFieldLength As System.Windows.Forms.Button
    Public WithEvents cmdRestoreFieldLength As System.Windows.Forms.Button
    Public WithEvents lstFieldLengthRemoved As System.Windows.Forms.ListBox
    Public WithEvents cmdFieldLengthRestoreUnit As System.Windows.Forms.Button
    Public WithEvents lblFieldsRemoved As System.Windows.Forms.Label
    Public WithEvents FrameFieldLength As System.Windows.Forms.GroupBox
	Public WithEvents optCorrect As System.Windows.Forms.RadioButton
    Public WithEvents optValid As System.Windows.Forms.RadioButton
    Public WithEvents optUnCorrectable As System.Windows.Forms.RadioButton
    Public WithEvents FrameCorrect As System.Windows.Forms.GroupBox
	Public WithEvents optFrench As System.Windows.Forms.RadioButton
    Public WithEvents optEnglish As System.Windows.Forms.RadioButton
    Public WithEvents optNone As System.Windows.Forms.RadioButton
    Public WithEvents FrameLanguage As System.Windows.Forms.GroupBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents optAscending As System.Windows.Forms.RadioButton
    Public WithEvents optDescending As System.Windows.Forms.RadioButton
    Public WithEvents cmbColumnNames As System.Windows.Forms.ComboBox
    Public WithEvents optBinary As System.Windows.Forms.RadioButton
    Public WithEvents optText As System.Windows.Forms.RadioButton
    Public WithEvents cmdExplain As System.Windows.Forms.Button
    Public WithEvents FrameCompare As System.Windows.Forms.GroupBox
    Public WithEvents lblWhichColumn As System.Windows.Forms.Label
    Public WithEvents frameSequentialOrder As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.FrameOptions = New System.Windows.Forms.GroupBox()
        Me.lstPriorityOptions = New System.Windows.Forms.ListBox()
        Me.cmdPriorityUP = New System.Windows.Forms.Button()
        Me.cmdpriorityDown = New System.Windows.Forms.Button()
        Me.cmdRemovePriority = New System.Windows.Forms.Button()
        Me.cmdRestorePriority = New System.Windows.Forms.Button()
        Me.lstPriorityOptionsRemoved = New System.Windows.Forms.ListBox()
        Me.cmdPriorityOptionsRestoreUnit = New System.Windows.Forms.Button()
        Me.lblPrioritiesRemoved = New System.Windows.Forms.Label()
        Me.FrameFilesMerged = New System.Windows.Forms.GroupBox()
        Me.cmdFilesMergedUp = New System.Windows.Forms.Button()
        Me.cmdFilesMergedDown = New System.Windows.Forms.Button()
        Me.lstFilesMerged = New System.Windows.Forms.ListBox()
        Me.cmdRemoveFilesMerged = New System.Windows.Forms.Button()
        Me.cmdRestoreFilesMerged = New System.Windows.Forms.Button()
        Me.lstFilesMergedRemoved = New System.Windows.Forms.ListBox()
        Me.cmdFilesMergedResotreUnit = New System.Windows.Forms.Button()
        Me.lblFilesRemoved = New System.Windows.Forms.Label()
        Me.FrameFieldLength = New System.Windows.Forms.GroupBox()
        Me.lstFieldLength = New System.Windows.Forms.ListBox()
        Me.cmdFieldLengthDown = New System.Windows.Forms.Button()
        Me.cmdFieldLengthUp = New System.Windows.Forms.Button()
        Me.cmdRemoveFieldLength = New System.Windows.Forms.Button()
        Me.cmdRestoreFieldLength = New System.Windows.Forms.Button()
        Me.lstFieldLengthRemoved = New System.Windows.Forms.ListBox()
        Me.cmdFieldLengthRestoreUnit = New System.Windows.Forms.Button()
        Me.lblFieldsRemoved = New System.Windows.Forms.Label()
        Me.FrameCorrect = New System.Windows.Forms.GroupBox()
        Me.optCorrect = New System.Windows.Forms.RadioButton()
        Me.optValid = New System.Windows.Forms.RadioButton()
        Me.optUnCorrectable = New System.Windows.Forms.RadioButton()
        Me.FrameLanguage = New System.Windows.Forms.GroupBox()
        Me.optFrench = New System.Windows.Forms.RadioButton()
        Me.optEnglish = New System.Windows.Forms.RadioButton()
        Me.optNone = New System.Windows.Forms.RadioButton()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.frameSequentialOrder = New System.Windows.Forms.GroupBox()
        Me.optAscending = New System.Windows.Forms.RadioButton()
        Me.optDescending = New System.Windows.Forms.RadioButton()
        Me.cmbColumnNames = New System.Windows.Forms.ComboBox()
        Me.FrameCompare = New System.Windows.Forms.GroupBox()
        Me.optBinary = New System.Windows.Forms.RadioButton()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.cmdExplain = New System.Windows.Forms.Button()
        Me.lblWhichColumn = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FrameOptions.SuspendLayout()
        Me.FrameFilesMerged.SuspendLayout()
        Me.FrameFieldLength.SuspendLayout()
        Me.FrameCorrect.SuspendLayout()
        Me.FrameLanguage.SuspendLayout()
        Me.frameSequentialOrder.SuspendLayout()
        Me.FrameCompare.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrameOptions
        '
        Me.FrameOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FrameOptions.Controls.Add(Me.lstPriorityOptions)
        Me.FrameOptions.Controls.Add(Me.cmdPriorityUP)
        Me.FrameOptions.Controls.Add(Me.cmdpriorityDown)
        Me.FrameOptions.Controls.Add(Me.cmdRemovePriority)
        Me.FrameOptions.Controls.Add(Me.cmdRestorePriority)
        Me.FrameOptions.Controls.Add(Me.lstPriorityOptionsRemoved)
        Me.FrameOptions.Controls.Add(Me.cmdPriorityOptionsRestoreUnit)
        Me.FrameOptions.Controls.Add(Me.lblPrioritiesRemoved)
        Me.FrameOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOptions.Location = New System.Drawing.Point(9, 10)
        Me.FrameOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameOptions.Name = "FrameOptions"
        Me.FrameOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOptions.Size = New System.Drawing.Size(309, 306)
        Me.FrameOptions.TabIndex = 37
        Me.FrameOptions.TabStop = False
        Me.FrameOptions.Text = "Priority Options"
        '
        'lstPriorityOptions
        '
        Me.lstPriorityOptions.BackColor = System.Drawing.SystemColors.Window
        Me.lstPriorityOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPriorityOptions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPriorityOptions.ItemHeight = 16
        Me.lstPriorityOptions.Location = New System.Drawing.Point(9, 20)
        Me.lstPriorityOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstPriorityOptions.Name = "lstPriorityOptions"
        Me.lstPriorityOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPriorityOptions.Size = New System.Drawing.Size(196, 148)
        Me.lstPriorityOptions.TabIndex = 44
        '
        'cmdPriorityUP
        '
        Me.cmdPriorityUP.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPriorityUP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPriorityUP.ForeColor = System.Drawing.Color.White
        Me.cmdPriorityUP.Location = New System.Drawing.Point(215, 20)
        Me.cmdPriorityUP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPriorityUP.Name = "cmdPriorityUP"
        Me.cmdPriorityUP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPriorityUP.Size = New System.Drawing.Size(87, 31)
        Me.cmdPriorityUP.TabIndex = 43
        Me.cmdPriorityUP.Text = "Up"
        Me.cmdPriorityUP.UseVisualStyleBackColor = False
        '
        'cmdpriorityDown
        '
        Me.cmdpriorityDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdpriorityDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdpriorityDown.ForeColor = System.Drawing.Color.White
        Me.cmdpriorityDown.Location = New System.Drawing.Point(215, 59)
        Me.cmdpriorityDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdpriorityDown.Name = "cmdpriorityDown"
        Me.cmdpriorityDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdpriorityDown.Size = New System.Drawing.Size(87, 31)
        Me.cmdpriorityDown.TabIndex = 42
        Me.cmdpriorityDown.Text = "Down"
        Me.cmdpriorityDown.UseVisualStyleBackColor = False
        '
        'cmdRemovePriority
        '
        Me.cmdRemovePriority.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemovePriority.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemovePriority.ForeColor = System.Drawing.Color.White
        Me.cmdRemovePriority.Location = New System.Drawing.Point(215, 98)
        Me.cmdRemovePriority.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemovePriority.Name = "cmdRemovePriority"
        Me.cmdRemovePriority.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemovePriority.Size = New System.Drawing.Size(87, 31)
        Me.cmdRemovePriority.TabIndex = 41
        Me.cmdRemovePriority.Text = "Remove"
        Me.cmdRemovePriority.UseVisualStyleBackColor = False
        '
        'cmdRestorePriority
        '
        Me.cmdRestorePriority.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRestorePriority.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRestorePriority.ForeColor = System.Drawing.Color.White
        Me.cmdRestorePriority.Location = New System.Drawing.Point(215, 256)
        Me.cmdRestorePriority.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRestorePriority.Name = "cmdRestorePriority"
        Me.cmdRestorePriority.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRestorePriority.Size = New System.Drawing.Size(87, 41)
        Me.cmdRestorePriority.TabIndex = 40
        Me.cmdRestorePriority.Text = "Restore All"
        Me.cmdRestorePriority.UseVisualStyleBackColor = False
        '
        'lstPriorityOptionsRemoved
        '
        Me.lstPriorityOptionsRemoved.BackColor = System.Drawing.SystemColors.Window
        Me.lstPriorityOptionsRemoved.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPriorityOptionsRemoved.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPriorityOptionsRemoved.ItemHeight = 16
        Me.lstPriorityOptionsRemoved.Location = New System.Drawing.Point(9, 207)
        Me.lstPriorityOptionsRemoved.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstPriorityOptionsRemoved.Name = "lstPriorityOptionsRemoved"
        Me.lstPriorityOptionsRemoved.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPriorityOptionsRemoved.Size = New System.Drawing.Size(196, 84)
        Me.lstPriorityOptionsRemoved.TabIndex = 39
        '
        'cmdPriorityOptionsRestoreUnit
        '
        Me.cmdPriorityOptionsRestoreUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPriorityOptionsRestoreUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPriorityOptionsRestoreUnit.ForeColor = System.Drawing.Color.White
        Me.cmdPriorityOptionsRestoreUnit.Location = New System.Drawing.Point(215, 207)
        Me.cmdPriorityOptionsRestoreUnit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPriorityOptionsRestoreUnit.Name = "cmdPriorityOptionsRestoreUnit"
        Me.cmdPriorityOptionsRestoreUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPriorityOptionsRestoreUnit.Size = New System.Drawing.Size(87, 41)
        Me.cmdPriorityOptionsRestoreUnit.TabIndex = 38
        Me.cmdPriorityOptionsRestoreUnit.Text = "Restore Unit"
        Me.cmdPriorityOptionsRestoreUnit.UseVisualStyleBackColor = False
        '
        'lblPrioritiesRemoved
        '
        Me.lblPrioritiesRemoved.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPrioritiesRemoved.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrioritiesRemoved.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrioritiesRemoved.Location = New System.Drawing.Point(9, 187)
        Me.lblPrioritiesRemoved.Name = "lblPrioritiesRemoved"
        Me.lblPrioritiesRemoved.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrioritiesRemoved.Size = New System.Drawing.Size(122, 21)
        Me.lblPrioritiesRemoved.TabIndex = 45
        Me.lblPrioritiesRemoved.Text = "Priorities Removed"
        '
        'FrameFilesMerged
        '
        Me.FrameFilesMerged.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FrameFilesMerged.Controls.Add(Me.cmdFilesMergedUp)
        Me.FrameFilesMerged.Controls.Add(Me.cmdFilesMergedDown)
        Me.FrameFilesMerged.Controls.Add(Me.lstFilesMerged)
        Me.FrameFilesMerged.Controls.Add(Me.cmdRemoveFilesMerged)
        Me.FrameFilesMerged.Controls.Add(Me.cmdRestoreFilesMerged)
        Me.FrameFilesMerged.Controls.Add(Me.lstFilesMergedRemoved)
        Me.FrameFilesMerged.Controls.Add(Me.cmdFilesMergedResotreUnit)
        Me.FrameFilesMerged.Controls.Add(Me.lblFilesRemoved)
        Me.FrameFilesMerged.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFilesMerged.Location = New System.Drawing.Point(345, 433)
        Me.FrameFilesMerged.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameFilesMerged.Name = "FrameFilesMerged"
        Me.FrameFilesMerged.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFilesMerged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFilesMerged.Size = New System.Drawing.Size(309, 306)
        Me.FrameFilesMerged.TabIndex = 28
        Me.FrameFilesMerged.TabStop = False
        Me.FrameFilesMerged.Text = "Files Merged"
        '
        'cmdFilesMergedUp
        '
        Me.cmdFilesMergedUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFilesMergedUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFilesMergedUp.ForeColor = System.Drawing.Color.White
        Me.cmdFilesMergedUp.Location = New System.Drawing.Point(215, 20)
        Me.cmdFilesMergedUp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFilesMergedUp.Name = "cmdFilesMergedUp"
        Me.cmdFilesMergedUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFilesMergedUp.Size = New System.Drawing.Size(87, 31)
        Me.cmdFilesMergedUp.TabIndex = 35
        Me.cmdFilesMergedUp.Text = "Up"
        Me.cmdFilesMergedUp.UseVisualStyleBackColor = False
        '
        'cmdFilesMergedDown
        '
        Me.cmdFilesMergedDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFilesMergedDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFilesMergedDown.ForeColor = System.Drawing.Color.White
        Me.cmdFilesMergedDown.Location = New System.Drawing.Point(215, 59)
        Me.cmdFilesMergedDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFilesMergedDown.Name = "cmdFilesMergedDown"
        Me.cmdFilesMergedDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFilesMergedDown.Size = New System.Drawing.Size(87, 31)
        Me.cmdFilesMergedDown.TabIndex = 34
        Me.cmdFilesMergedDown.Text = "Down"
        Me.cmdFilesMergedDown.UseVisualStyleBackColor = False
        '
        'lstFilesMerged
        '
        Me.lstFilesMerged.BackColor = System.Drawing.SystemColors.Window
        Me.lstFilesMerged.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFilesMerged.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFilesMerged.ItemHeight = 16
        Me.lstFilesMerged.Location = New System.Drawing.Point(9, 20)
        Me.lstFilesMerged.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstFilesMerged.Name = "lstFilesMerged"
        Me.lstFilesMerged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFilesMerged.Size = New System.Drawing.Size(196, 148)
        Me.lstFilesMerged.TabIndex = 33
        '
        'cmdRemoveFilesMerged
        '
        Me.cmdRemoveFilesMerged.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemoveFilesMerged.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveFilesMerged.ForeColor = System.Drawing.Color.White
        Me.cmdRemoveFilesMerged.Location = New System.Drawing.Point(215, 98)
        Me.cmdRemoveFilesMerged.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemoveFilesMerged.Name = "cmdRemoveFilesMerged"
        Me.cmdRemoveFilesMerged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemoveFilesMerged.Size = New System.Drawing.Size(87, 31)
        Me.cmdRemoveFilesMerged.TabIndex = 32
        Me.cmdRemoveFilesMerged.Text = "Remove"
        Me.cmdRemoveFilesMerged.UseVisualStyleBackColor = False
        '
        'cmdRestoreFilesMerged
        '
        Me.cmdRestoreFilesMerged.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRestoreFilesMerged.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRestoreFilesMerged.ForeColor = System.Drawing.Color.White
        Me.cmdRestoreFilesMerged.Location = New System.Drawing.Point(215, 256)
        Me.cmdRestoreFilesMerged.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRestoreFilesMerged.Name = "cmdRestoreFilesMerged"
        Me.cmdRestoreFilesMerged.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRestoreFilesMerged.Size = New System.Drawing.Size(87, 41)
        Me.cmdRestoreFilesMerged.TabIndex = 31
        Me.cmdRestoreFilesMerged.Text = "Restore All"
        Me.cmdRestoreFilesMerged.UseVisualStyleBackColor = False
        '
        'lstFilesMergedRemoved
        '
        Me.lstFilesMergedRemoved.BackColor = System.Drawing.SystemColors.Window
        Me.lstFilesMergedRemoved.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFilesMergedRemoved.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFilesMergedRemoved.ItemHeight = 16
        Me.lstFilesMergedRemoved.Location = New System.Drawing.Point(9, 207)
        Me.lstFilesMergedRemoved.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstFilesMergedRemoved.Name = "lstFilesMergedRemoved"
        Me.lstFilesMergedRemoved.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFilesMergedRemoved.Size = New System.Drawing.Size(196, 84)
        Me.lstFilesMergedRemoved.TabIndex = 30
        '
        'cmdFilesMergedResotreUnit
        '
        Me.cmdFilesMergedResotreUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFilesMergedResotreUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFilesMergedResotreUnit.ForeColor = System.Drawing.Color.White
        Me.cmdFilesMergedResotreUnit.Location = New System.Drawing.Point(215, 207)
        Me.cmdFilesMergedResotreUnit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFilesMergedResotreUnit.Name = "cmdFilesMergedResotreUnit"
        Me.cmdFilesMergedResotreUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFilesMergedResotreUnit.Size = New System.Drawing.Size(87, 41)
        Me.cmdFilesMergedResotreUnit.TabIndex = 29
        Me.cmdFilesMergedResotreUnit.Text = "Restore Unit"
        Me.cmdFilesMergedResotreUnit.UseVisualStyleBackColor = False
        '
        'lblFilesRemoved
        '
        Me.lblFilesRemoved.BackColor = System.Drawing.Color.Transparent
        Me.lblFilesRemoved.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFilesRemoved.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFilesRemoved.Location = New System.Drawing.Point(9, 187)
        Me.lblFilesRemoved.Name = "lblFilesRemoved"
        Me.lblFilesRemoved.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFilesRemoved.Size = New System.Drawing.Size(113, 21)
        Me.lblFilesRemoved.TabIndex = 36
        Me.lblFilesRemoved.Text = "Files Removed"
        '
        'FrameFieldLength
        '
        Me.FrameFieldLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FrameFieldLength.Controls.Add(Me.lstFieldLength)
        Me.FrameFieldLength.Controls.Add(Me.cmdFieldLengthDown)
        Me.FrameFieldLength.Controls.Add(Me.cmdFieldLengthUp)
        Me.FrameFieldLength.Controls.Add(Me.cmdRemoveFieldLength)
        Me.FrameFieldLength.Controls.Add(Me.cmdRestoreFieldLength)
        Me.FrameFieldLength.Controls.Add(Me.lstFieldLengthRemoved)
        Me.FrameFieldLength.Controls.Add(Me.cmdFieldLengthRestoreUnit)
        Me.FrameFieldLength.Controls.Add(Me.lblFieldsRemoved)
        Me.FrameFieldLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFieldLength.Location = New System.Drawing.Point(324, 10)
        Me.FrameFieldLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameFieldLength.Name = "FrameFieldLength"
        Me.FrameFieldLength.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFieldLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFieldLength.Size = New System.Drawing.Size(309, 306)
        Me.FrameFieldLength.TabIndex = 19
        Me.FrameFieldLength.TabStop = False
        Me.FrameFieldLength.Text = "Field Length"
        '
        'lstFieldLength
        '
        Me.lstFieldLength.BackColor = System.Drawing.SystemColors.Window
        Me.lstFieldLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFieldLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFieldLength.ItemHeight = 16
        Me.lstFieldLength.Location = New System.Drawing.Point(9, 20)
        Me.lstFieldLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstFieldLength.Name = "lstFieldLength"
        Me.lstFieldLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFieldLength.Size = New System.Drawing.Size(196, 148)
        Me.lstFieldLength.TabIndex = 26
        '
        'cmdFieldLengthDown
        '
        Me.cmdFieldLengthDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFieldLengthDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFieldLengthDown.ForeColor = System.Drawing.Color.White
        Me.cmdFieldLengthDown.Location = New System.Drawing.Point(215, 59)
        Me.cmdFieldLengthDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFieldLengthDown.Name = "cmdFieldLengthDown"
        Me.cmdFieldLengthDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFieldLengthDown.Size = New System.Drawing.Size(87, 31)
        Me.cmdFieldLengthDown.TabIndex = 25
        Me.cmdFieldLengthDown.Text = "Down"
        Me.cmdFieldLengthDown.UseVisualStyleBackColor = False
        '
        'cmdFieldLengthUp
        '
        Me.cmdFieldLengthUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFieldLengthUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFieldLengthUp.ForeColor = System.Drawing.Color.White
        Me.cmdFieldLengthUp.Location = New System.Drawing.Point(215, 20)
        Me.cmdFieldLengthUp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFieldLengthUp.Name = "cmdFieldLengthUp"
        Me.cmdFieldLengthUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFieldLengthUp.Size = New System.Drawing.Size(87, 31)
        Me.cmdFieldLengthUp.TabIndex = 24
        Me.cmdFieldLengthUp.Text = "Up"
        Me.cmdFieldLengthUp.UseVisualStyleBackColor = False
        '
        'cmdRemoveFieldLength
        '
        Me.cmdRemoveFieldLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemoveFieldLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveFieldLength.ForeColor = System.Drawing.Color.White
        Me.cmdRemoveFieldLength.Location = New System.Drawing.Point(215, 98)
        Me.cmdRemoveFieldLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemoveFieldLength.Name = "cmdRemoveFieldLength"
        Me.cmdRemoveFieldLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemoveFieldLength.Size = New System.Drawing.Size(87, 31)
        Me.cmdRemoveFieldLength.TabIndex = 23
        Me.cmdRemoveFieldLength.Text = "Remove"
        Me.cmdRemoveFieldLength.UseVisualStyleBackColor = False
        '
        'cmdRestoreFieldLength
        '
        Me.cmdRestoreFieldLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRestoreFieldLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRestoreFieldLength.ForeColor = System.Drawing.Color.White
        Me.cmdRestoreFieldLength.Location = New System.Drawing.Point(215, 256)
        Me.cmdRestoreFieldLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRestoreFieldLength.Name = "cmdRestoreFieldLength"
        Me.cmdRestoreFieldLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRestoreFieldLength.Size = New System.Drawing.Size(87, 41)
        Me.cmdRestoreFieldLength.TabIndex = 22
        Me.cmdRestoreFieldLength.Text = "Restore All"
        Me.cmdRestoreFieldLength.UseVisualStyleBackColor = False
        '
        'lstFieldLengthRemoved
        '
        Me.lstFieldLengthRemoved.BackColor = System.Drawing.SystemColors.Window
        Me.lstFieldLengthRemoved.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFieldLengthRemoved.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFieldLengthRemoved.ItemHeight = 16
        Me.lstFieldLengthRemoved.Location = New System.Drawing.Point(9, 207)
        Me.lstFieldLengthRemoved.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstFieldLengthRemoved.Name = "lstFieldLengthRemoved"
        Me.lstFieldLengthRemoved.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFieldLengthRemoved.Size = New System.Drawing.Size(196, 84)
        Me.lstFieldLengthRemoved.TabIndex = 21
        '
        'cmdFieldLengthRestoreUnit
        '
        Me.cmdFieldLengthRestoreUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFieldLengthRestoreUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFieldLengthRestoreUnit.ForeColor = System.Drawing.Color.White
        Me.cmdFieldLengthRestoreUnit.Location = New System.Drawing.Point(215, 207)
        Me.cmdFieldLengthRestoreUnit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFieldLengthRestoreUnit.Name = "cmdFieldLengthRestoreUnit"
        Me.cmdFieldLengthRestoreUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFieldLengthRestoreUnit.Size = New System.Drawing.Size(87, 41)
        Me.cmdFieldLengthRestoreUnit.TabIndex = 20
        Me.cmdFieldLengthRestoreUnit.Text = "Restore Unit"
        Me.cmdFieldLengthRestoreUnit.UseVisualStyleBackColor = False
        '
        'lblFieldsRemoved
        '
        Me.lblFieldsRemoved.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblFieldsRemoved.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFieldsRemoved.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFieldsRemoved.Location = New System.Drawing.Point(9, 187)
        Me.lblFieldsRemoved.Name = "lblFieldsRemoved"
        Me.lblFieldsRemoved.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFieldsRemoved.Size = New System.Drawing.Size(150, 21)
        Me.lblFieldsRemoved.TabIndex = 27
        Me.lblFieldsRemoved.Text = "Fields Removed"
        '
        'FrameCorrect
        '
        Me.FrameCorrect.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FrameCorrect.Controls.Add(Me.optCorrect)
        Me.FrameCorrect.Controls.Add(Me.optValid)
        Me.FrameCorrect.Controls.Add(Me.optUnCorrectable)
        Me.FrameCorrect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameCorrect.Location = New System.Drawing.Point(28, 433)
        Me.FrameCorrect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameCorrect.Name = "FrameCorrect"
        Me.FrameCorrect.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameCorrect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameCorrect.Size = New System.Drawing.Size(309, 306)
        Me.FrameCorrect.TabIndex = 15
        Me.FrameCorrect.TabStop = False
        Me.FrameCorrect.Text = "Correct"
        '
        'optCorrect
        '
        Me.optCorrect.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optCorrect.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCorrect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCorrect.Location = New System.Drawing.Point(9, 49)
        Me.optCorrect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optCorrect.Name = "optCorrect"
        Me.optCorrect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCorrect.Size = New System.Drawing.Size(197, 21)
        Me.optCorrect.TabIndex = 18
        Me.optCorrect.TabStop = True
        Me.optCorrect.Text = "Corrected"
        Me.optCorrect.UseVisualStyleBackColor = False
        '
        'optValid
        '
        Me.optValid.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optValid.Checked = True
        Me.optValid.Cursor = System.Windows.Forms.Cursors.Default
        Me.optValid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optValid.Location = New System.Drawing.Point(9, 20)
        Me.optValid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optValid.Name = "optValid"
        Me.optValid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optValid.Size = New System.Drawing.Size(197, 21)
        Me.optValid.TabIndex = 17
        Me.optValid.TabStop = True
        Me.optValid.Text = "Valid"
        Me.optValid.UseVisualStyleBackColor = False
        '
        'optUnCorrectable
        '
        Me.optUnCorrectable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optUnCorrectable.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUnCorrectable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUnCorrectable.Location = New System.Drawing.Point(9, 79)
        Me.optUnCorrectable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optUnCorrectable.Name = "optUnCorrectable"
        Me.optUnCorrectable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUnCorrectable.Size = New System.Drawing.Size(197, 21)
        Me.optUnCorrectable.TabIndex = 16
        Me.optUnCorrectable.TabStop = True
        Me.optUnCorrectable.Text = "Uncorrectable"
        Me.optUnCorrectable.UseVisualStyleBackColor = False
        '
        'FrameLanguage
        '
        Me.FrameLanguage.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FrameLanguage.Controls.Add(Me.optFrench)
        Me.FrameLanguage.Controls.Add(Me.optEnglish)
        Me.FrameLanguage.Controls.Add(Me.optNone)
        Me.FrameLanguage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameLanguage.Location = New System.Drawing.Point(702, 433)
        Me.FrameLanguage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameLanguage.Name = "FrameLanguage"
        Me.FrameLanguage.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameLanguage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameLanguage.Size = New System.Drawing.Size(309, 306)
        Me.FrameLanguage.TabIndex = 11
        Me.FrameLanguage.TabStop = False
        Me.FrameLanguage.Text = "Language"
        '
        'optFrench
        '
        Me.optFrench.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optFrench.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFrench.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFrench.Location = New System.Drawing.Point(19, 89)
        Me.optFrench.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optFrench.Name = "optFrench"
        Me.optFrench.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFrench.Size = New System.Drawing.Size(244, 21)
        Me.optFrench.TabIndex = 14
        Me.optFrench.TabStop = True
        Me.optFrench.Text = "French"
        Me.optFrench.UseVisualStyleBackColor = False
        '
        'optEnglish
        '
        Me.optEnglish.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optEnglish.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEnglish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEnglish.Location = New System.Drawing.Point(19, 59)
        Me.optEnglish.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optEnglish.Name = "optEnglish"
        Me.optEnglish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEnglish.Size = New System.Drawing.Size(244, 21)
        Me.optEnglish.TabIndex = 13
        Me.optEnglish.TabStop = True
        Me.optEnglish.Text = "English"
        Me.optEnglish.UseVisualStyleBackColor = False
        '
        'optNone
        '
        Me.optNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optNone.Checked = True
        Me.optNone.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNone.Location = New System.Drawing.Point(19, 30)
        Me.optNone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optNone.Name = "optNone"
        Me.optNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNone.Size = New System.Drawing.Size(244, 21)
        Me.optNone.TabIndex = 12
        Me.optNone.TabStop = True
        Me.optNone.Text = "None"
        Me.optNone.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(467, 7)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(82, 31)
        Me.cmdOk.TabIndex = 10
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(555, 7)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(82, 31)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'frameSequentialOrder
        '
        Me.frameSequentialOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frameSequentialOrder.Controls.Add(Me.optAscending)
        Me.frameSequentialOrder.Controls.Add(Me.optDescending)
        Me.frameSequentialOrder.Controls.Add(Me.cmbColumnNames)
        Me.frameSequentialOrder.Controls.Add(Me.FrameCompare)
        Me.frameSequentialOrder.Controls.Add(Me.lblWhichColumn)
        Me.frameSequentialOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameSequentialOrder.Location = New System.Drawing.Point(644, 10)
        Me.frameSequentialOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frameSequentialOrder.Name = "frameSequentialOrder"
        Me.frameSequentialOrder.Padding = New System.Windows.Forms.Padding(0)
        Me.frameSequentialOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSequentialOrder.Size = New System.Drawing.Size(309, 306)
        Me.frameSequentialOrder.TabIndex = 0
        Me.frameSequentialOrder.TabStop = False
        Me.frameSequentialOrder.Text = "Sequential Order"
        Me.frameSequentialOrder.Visible = False
        '
        'optAscending
        '
        Me.optAscending.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optAscending.Checked = True
        Me.optAscending.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAscending.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAscending.Location = New System.Drawing.Point(9, 79)
        Me.optAscending.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optAscending.Name = "optAscending"
        Me.optAscending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAscending.Size = New System.Drawing.Size(272, 21)
        Me.optAscending.TabIndex = 7
        Me.optAscending.TabStop = True
        Me.optAscending.Text = "&Ascending"
        Me.optAscending.UseVisualStyleBackColor = False
        '
        'optDescending
        '
        Me.optDescending.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optDescending.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDescending.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescending.Location = New System.Drawing.Point(9, 108)
        Me.optDescending.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optDescending.Name = "optDescending"
        Me.optDescending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDescending.Size = New System.Drawing.Size(262, 21)
        Me.optDescending.TabIndex = 6
        Me.optDescending.TabStop = True
        Me.optDescending.Text = "&Descending"
        Me.optDescending.UseVisualStyleBackColor = False
        '
        'cmbColumnNames
        '
        Me.cmbColumnNames.BackColor = System.Drawing.SystemColors.Window
        Me.cmbColumnNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbColumnNames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbColumnNames.Location = New System.Drawing.Point(9, 49)
        Me.cmbColumnNames.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbColumnNames.Name = "cmbColumnNames"
        Me.cmbColumnNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbColumnNames.Size = New System.Drawing.Size(285, 24)
        Me.cmbColumnNames.TabIndex = 5
        '
        'FrameCompare
        '
        Me.FrameCompare.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FrameCompare.Controls.Add(Me.optBinary)
        Me.FrameCompare.Controls.Add(Me.optText)
        Me.FrameCompare.Controls.Add(Me.cmdExplain)
        Me.FrameCompare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameCompare.Location = New System.Drawing.Point(9, 148)
        Me.FrameCompare.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameCompare.Name = "FrameCompare"
        Me.FrameCompare.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameCompare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameCompare.Size = New System.Drawing.Size(285, 129)
        Me.FrameCompare.TabIndex = 1
        Me.FrameCompare.TabStop = False
        Me.FrameCompare.Text = "Type of Comparison"
        '
        'optBinary
        '
        Me.optBinary.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optBinary.Checked = True
        Me.optBinary.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBinary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBinary.Location = New System.Drawing.Point(9, 20)
        Me.optBinary.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optBinary.Name = "optBinary"
        Me.optBinary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBinary.Size = New System.Drawing.Size(225, 50)
        Me.optBinary.TabIndex = 4
        Me.optBinary.TabStop = True
        Me.optBinary.Text = "&Binary comparison (Case Sensitive)"
        Me.optBinary.UseVisualStyleBackColor = False
        '
        'optText
        '
        Me.optText.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.optText.Cursor = System.Windows.Forms.Cursors.Default
        Me.optText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optText.Location = New System.Drawing.Point(9, 69)
        Me.optText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.optText.Name = "optText"
        Me.optText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optText.Size = New System.Drawing.Size(225, 50)
        Me.optText.TabIndex = 3
        Me.optText.TabStop = True
        Me.optText.Text = "&Text comparison"
        Me.optText.UseVisualStyleBackColor = False
        '
        'cmdExplain
        '
        Me.cmdExplain.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdExplain.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExplain.ForeColor = System.Drawing.Color.White
        Me.cmdExplain.Location = New System.Drawing.Point(233, 20)
        Me.cmdExplain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdExplain.Name = "cmdExplain"
        Me.cmdExplain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExplain.Size = New System.Drawing.Size(20, 25)
        Me.cmdExplain.TabIndex = 2
        Me.cmdExplain.Text = "?"
        Me.cmdExplain.UseVisualStyleBackColor = False
        '
        'lblWhichColumn
        '
        Me.lblWhichColumn.BackColor = System.Drawing.Color.Transparent
        Me.lblWhichColumn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWhichColumn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWhichColumn.Location = New System.Drawing.Point(9, 20)
        Me.lblWhichColumn.Name = "lblWhichColumn"
        Me.lblWhichColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWhichColumn.Size = New System.Drawing.Size(272, 21)
        Me.lblWhichColumn.TabIndex = 8
        Me.lblWhichColumn.Text = "Which column to order by"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdOk)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 324)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(642, 44)
        Me.Panel1.TabIndex = 38
        '
        'FormDupesPriority
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(643, 368)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.FrameOptions)
        Me.Controls.Add(Me.FrameFilesMerged)
        Me.Controls.Add(Me.FrameFieldLength)
        Me.Controls.Add(Me.FrameCorrect)
        Me.Controls.Add(Me.FrameLanguage)
        Me.Controls.Add(Me.frameSequentialOrder)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDupesPriority"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicate Priority"
        Me.FrameOptions.ResumeLayout(False)
        Me.FrameFilesMerged.ResumeLayout(False)
        Me.FrameFieldLength.ResumeLayout(False)
        Me.FrameCorrect.ResumeLayout(False)
        Me.FrameLanguage.ResumeLayout(False)
        Me.frameSequentialOrder.ResumeLayout(False)
        Me.FrameCompare.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region
End Class
