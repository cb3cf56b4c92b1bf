<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTrayLabels
    Inherits System.Windows.Forms.Form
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
    Public WithEvents mnuFileSavetopdfStandard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSavetopdfStackable As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveToPDF As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditLabelSize As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditRefresh As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditSeparator As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEditSacksize As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents pbar As System.Windows.Forms.ProgressBar
	Public WithEvents lblpbar As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdbeginning As System.Windows.Forms.Button
	Public WithEvents cmdjumpback As System.Windows.Forms.Button
    Public WithEvents cmdprevious As System.Windows.Forms.Button
    Public WithEvents cmdend As System.Windows.Forms.Button
    Public WithEvents cmdjumpahead As System.Windows.Forms.Button
    Public WithEvents cmdnext As System.Windows.Forms.Button
    Public WithEvents txtRecords As System.Windows.Forms.TextBox
    Public WithEvents picLabel As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveToPDF = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSavetopdfStandard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSavetopdfStackable = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditLabelSize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditSacksize = New System.Windows.Forms.ToolStripMenuItem
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.pbar = New System.Windows.Forms.ProgressBar
        Me.lblpbar = New System.Windows.Forms.Label
        Me.cmdbeginning = New System.Windows.Forms.Button
        Me.cmdjumpback = New System.Windows.Forms.Button
        Me.cmdprevious = New System.Windows.Forms.Button
        Me.cmdend = New System.Windows.Forms.Button
        Me.cmdjumpahead = New System.Windows.Forms.Button
        Me.cmdnext = New System.Windows.Forms.Button
        Me.txtRecords = New System.Windows.Forms.TextBox
        Me.picLabel = New System.Windows.Forms.PictureBox
        Me.tmrFirstPreview = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.picLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(464, 24)
        Me.MainMenu1.TabIndex = 13
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveToPDF, Me.mnuFileClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuSaveToPDF
        '
        Me.mnuSaveToPDF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSavetopdfStandard, Me.mnuFileSavetopdfStackable})
        Me.mnuSaveToPDF.Name = "mnuSaveToPDF"
        Me.mnuSaveToPDF.Size = New System.Drawing.Size(136, 22)
        Me.mnuSaveToPDF.Text = "Save to PDF"
        '
        'mnuFileSavetopdfStandard
        '
        Me.mnuFileSavetopdfStandard.Name = "mnuFileSavetopdfStandard"
        Me.mnuFileSavetopdfStandard.Size = New System.Drawing.Size(124, 22)
        Me.mnuFileSavetopdfStandard.Text = "&Standard"
        '
        'mnuFileSavetopdfStackable
        '
        Me.mnuFileSavetopdfStackable.Name = "mnuFileSavetopdfStackable"
        Me.mnuFileSavetopdfStackable.Size = New System.Drawing.Size(124, 22)
        Me.mnuFileSavetopdfStackable.Text = "S&tackable"
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Size = New System.Drawing.Size(136, 22)
        Me.mnuFileClose.Text = "&Close"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditLabelSize, Me.mnuEditRefresh, Me.mnuEditSeparator, Me.mnuEditSacksize})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditLabelSize
        '
        Me.mnuEditLabelSize.Name = "mnuEditLabelSize"
        Me.mnuEditLabelSize.Size = New System.Drawing.Size(157, 22)
        Me.mnuEditLabelSize.Text = "&Label Size"
        '
        'mnuEditRefresh
        '
        Me.mnuEditRefresh.Name = "mnuEditRefresh"
        Me.mnuEditRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuEditRefresh.Size = New System.Drawing.Size(157, 22)
        Me.mnuEditRefresh.Text = "Refre&sh"
        '
        'mnuEditSeparator
        '
        Me.mnuEditSeparator.Name = "mnuEditSeparator"
        Me.mnuEditSeparator.Size = New System.Drawing.Size(154, 6)
        '
        'mnuEditSacksize
        '
        Me.mnuEditSacksize.Name = "mnuEditSacksize"
        Me.mnuEditSacksize.Size = New System.Drawing.Size(157, 22)
        Me.mnuEditSacksize.Text = "Set at Run Time"
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.pbar)
        Me.Frame1.Controls.Add(Me.lblpbar)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 256)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(441, 60)
        Me.Frame1.TabIndex = 8
        Me.Frame1.TabStop = False
        Me.Frame1.Visible = False
        '
        'pbar
        '
        Me.pbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbar.Location = New System.Drawing.Point(9, 30)
        Me.pbar.Margin = New System.Windows.Forms.Padding(4)
        Me.pbar.Name = "pbar"
        Me.pbar.Size = New System.Drawing.Size(428, 21)
        Me.pbar.TabIndex = 9
        '
        'lblpbar
        '
        Me.lblpbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblpbar.BackColor = System.Drawing.SystemColors.Control
        Me.lblpbar.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblpbar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblpbar.Location = New System.Drawing.Point(9, 10)
        Me.lblpbar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblpbar.Name = "lblpbar"
        Me.lblpbar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblpbar.Size = New System.Drawing.Size(428, 21)
        Me.lblpbar.TabIndex = 10
        '
        'cmdbeginning
        '
        Me.cmdbeginning.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdbeginning.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdbeginning.ForeColor = System.Drawing.Color.White
        Me.cmdbeginning.Location = New System.Drawing.Point(9, 39)
        Me.cmdbeginning.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdbeginning.Name = "cmdbeginning"
        Me.cmdbeginning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdbeginning.Size = New System.Drawing.Size(40, 32)
        Me.cmdbeginning.TabIndex = 0
        Me.cmdbeginning.Text = "|<"
        Me.cmdbeginning.UseVisualStyleBackColor = False
        '
        'cmdjumpback
        '
        Me.cmdjumpback.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdjumpback.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdjumpback.ForeColor = System.Drawing.Color.White
        Me.cmdjumpback.Location = New System.Drawing.Point(57, 39)
        Me.cmdjumpback.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdjumpback.Name = "cmdjumpback"
        Me.cmdjumpback.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdjumpback.Size = New System.Drawing.Size(40, 32)
        Me.cmdjumpback.TabIndex = 1
        Me.cmdjumpback.Text = "<<"
        Me.cmdjumpback.UseVisualStyleBackColor = False
        '
        'cmdprevious
        '
        Me.cmdprevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdprevious.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdprevious.ForeColor = System.Drawing.Color.White
        Me.cmdprevious.Location = New System.Drawing.Point(105, 39)
        Me.cmdprevious.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdprevious.Name = "cmdprevious"
        Me.cmdprevious.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdprevious.Size = New System.Drawing.Size(40, 32)
        Me.cmdprevious.TabIndex = 2
        Me.cmdprevious.Text = "<"
        Me.cmdprevious.UseVisualStyleBackColor = False
        '
        'cmdend
        '
        Me.cmdend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdend.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdend.ForeColor = System.Drawing.Color.White
        Me.cmdend.Location = New System.Drawing.Point(406, 39)
        Me.cmdend.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdend.Name = "cmdend"
        Me.cmdend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdend.Size = New System.Drawing.Size(40, 32)
        Me.cmdend.TabIndex = 6
        Me.cmdend.Text = ">|"
        Me.cmdend.UseVisualStyleBackColor = False
        '
        'cmdjumpahead
        '
        Me.cmdjumpahead.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdjumpahead.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdjumpahead.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdjumpahead.ForeColor = System.Drawing.Color.White
        Me.cmdjumpahead.Location = New System.Drawing.Point(358, 39)
        Me.cmdjumpahead.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdjumpahead.Name = "cmdjumpahead"
        Me.cmdjumpahead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdjumpahead.Size = New System.Drawing.Size(40, 32)
        Me.cmdjumpahead.TabIndex = 5
        Me.cmdjumpahead.Text = ">>"
        Me.cmdjumpahead.UseVisualStyleBackColor = False
        '
        'cmdnext
        '
        Me.cmdnext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdnext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdnext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdnext.ForeColor = System.Drawing.Color.White
        Me.cmdnext.Location = New System.Drawing.Point(310, 39)
        Me.cmdnext.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdnext.Name = "cmdnext"
        Me.cmdnext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdnext.Size = New System.Drawing.Size(40, 32)
        Me.cmdnext.TabIndex = 4
        Me.cmdnext.Text = ">"
        Me.cmdnext.UseVisualStyleBackColor = False
        '
        'txtRecords
        '
        Me.txtRecords.AcceptsReturn = True
        Me.txtRecords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRecords.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecords.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRecords.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRecords.Location = New System.Drawing.Point(153, 44)
        Me.txtRecords.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRecords.MaxLength = 0
        Me.txtRecords.Name = "txtRecords"
        Me.txtRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRecords.Size = New System.Drawing.Size(149, 23)
        Me.txtRecords.TabIndex = 3
        Me.txtRecords.Text = "1"
        Me.txtRecords.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'picLabel
        '
        Me.picLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLabel.BackColor = System.Drawing.Color.White
        Me.picLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.picLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picLabel.Location = New System.Drawing.Point(9, 89)
        Me.picLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.picLabel.Name = "picLabel"
        Me.picLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picLabel.Size = New System.Drawing.Size(440, 229)
        Me.picLabel.TabIndex = 7
        Me.picLabel.TabStop = False
        '
        'tmrFirstPreview
        '
        Me.tmrFirstPreview.Enabled = True
        Me.tmrFirstPreview.Interval = 1
        '
        'FormTrayLabels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(464, 332)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdbeginning)
        Me.Controls.Add(Me.cmdjumpback)
        Me.Controls.Add(Me.cmdprevious)
        Me.Controls.Add(Me.cmdend)
        Me.Controls.Add(Me.cmdjumpahead)
        Me.Controls.Add(Me.cmdnext)
        Me.Controls.Add(Me.txtRecords)
        Me.Controls.Add(Me.picLabel)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(10, 36)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTrayLabels"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sack and Tray Labels"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        CType(Me.picLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmrFirstPreview As System.Windows.Forms.Timer
#End Region
End Class
