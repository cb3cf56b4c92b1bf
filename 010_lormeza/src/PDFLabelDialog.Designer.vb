<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PDFLabelDialog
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
	Public WithEvents cmbPaperType As System.Windows.Forms.ComboBox
	Public WithEvents optLandscape As System.Windows.Forms.RadioButton
	Public WithEvents optPortrait As System.Windows.Forms.RadioButton
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents frmPDF As System.Windows.Forms.Panel
	Public WithEvents txtBrowse As System.Windows.Forms.TextBox
	Public WithEvents txtStart As System.Windows.Forms.TextBox
	Public WithEvents txtEnd As System.Windows.Forms.TextBox
	Public WithEvents optForward As System.Windows.Forms.RadioButton
	Public WithEvents optReverse As System.Windows.Forms.RadioButton
	Public WithEvents txtPrinterInfo As System.Windows.Forms.TextBox
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents picRep As System.Windows.Forms.PictureBox
	Public WithEvents cmdSaveTemplate As System.Windows.Forms.Button
	Public WithEvents cmbStyleSheet As System.Windows.Forms.ComboBox
	Public WithEvents txtSpaceColumns As System.Windows.Forms.TextBox
	Public WithEvents txtSpaceRows As System.Windows.Forms.TextBox
	Public WithEvents txtLeftMargin As System.Windows.Forms.TextBox
	Public WithEvents txtTopMargin As System.Windows.Forms.TextBox
	Public WithEvents txtColumns As System.Windows.Forms.TextBox
	Public WithEvents txtRows As System.Windows.Forms.TextBox
	Public WithEvents lblSpaceRows As System.Windows.Forms.Label
	Public WithEvents lblSpaceColumns As System.Windows.Forms.Label
	Public WithEvents lblLeftMargin As System.Windows.Forms.Label
	Public WithEvents lblTopMargin As System.Windows.Forms.Label
	Public WithEvents lblColumns As System.Windows.Forms.Label
	Public WithEvents lblRows As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.frmPDF = New System.Windows.Forms.Panel()
        Me.cmbPaperType = New System.Windows.Forms.ComboBox()
        Me.optLandscape = New System.Windows.Forms.RadioButton()
        Me.optPortrait = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.txtStart = New System.Windows.Forms.TextBox()
        Me.txtEnd = New System.Windows.Forms.TextBox()
        Me.optForward = New System.Windows.Forms.RadioButton()
        Me.optReverse = New System.Windows.Forms.RadioButton()
        Me.txtPrinterInfo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBrowse = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.picRep = New System.Windows.Forms.PictureBox()
        Me.cmdSaveTemplate = New System.Windows.Forms.Button()
        Me.cmbStyleSheet = New System.Windows.Forms.ComboBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtSpaceColumns = New System.Windows.Forms.TextBox()
        Me.txtSpaceRows = New System.Windows.Forms.TextBox()
        Me.txtLeftMargin = New System.Windows.Forms.TextBox()
        Me.txtTopMargin = New System.Windows.Forms.TextBox()
        Me.txtColumns = New System.Windows.Forms.TextBox()
        Me.txtRows = New System.Windows.Forms.TextBox()
        Me.lblSpaceRows = New System.Windows.Forms.Label()
        Me.lblSpaceColumns = New System.Windows.Forms.Label()
        Me.lblLeftMargin = New System.Windows.Forms.Label()
        Me.lblTopMargin = New System.Windows.Forms.Label()
        Me.lblColumns = New System.Windows.Forms.Label()
        Me.lblRows = New System.Windows.Forms.Label()
        Me.tmrPreview = New System.Windows.Forms.Timer(Me.components)
        Me.frmPDF.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me.picRep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmPDF
        '
        Me.frmPDF.BackColor = System.Drawing.SystemColors.Control
        Me.frmPDF.Controls.Add(Me.cmbPaperType)
        Me.frmPDF.Controls.Add(Me.optLandscape)
        Me.frmPDF.Controls.Add(Me.optPortrait)
        Me.frmPDF.Controls.Add(Me.Label2)
        Me.frmPDF.Controls.Add(Me.Label1)
        Me.frmPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmPDF.Location = New System.Drawing.Point(9, 20)
        Me.frmPDF.Margin = New System.Windows.Forms.Padding(4)
        Me.frmPDF.Name = "frmPDF"
        Me.frmPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmPDF.Size = New System.Drawing.Size(312, 64)
        Me.frmPDF.TabIndex = 31
        '
        'cmbPaperType
        '
        Me.cmbPaperType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPaperType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPaperType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaperType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPaperType.Location = New System.Drawing.Point(153, 31)
        Me.cmbPaperType.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbPaperType.Name = "cmbPaperType"
        Me.cmbPaperType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPaperType.Size = New System.Drawing.Size(150, 24)
        Me.cmbPaperType.TabIndex = 5
        '
        'optLandscape
        '
        Me.optLandscape.BackColor = System.Drawing.SystemColors.Control
        Me.optLandscape.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLandscape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLandscape.Location = New System.Drawing.Point(4, 39)
        Me.optLandscape.Margin = New System.Windows.Forms.Padding(4)
        Me.optLandscape.Name = "optLandscape"
        Me.optLandscape.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLandscape.Size = New System.Drawing.Size(141, 21)
        Me.optLandscape.TabIndex = 4
        Me.optLandscape.TabStop = True
        Me.optLandscape.Text = "Landscape"
        Me.optLandscape.UseVisualStyleBackColor = False
        '
        'optPortrait
        '
        Me.optPortrait.BackColor = System.Drawing.SystemColors.Control
        Me.optPortrait.Checked = True
        Me.optPortrait.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPortrait.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPortrait.Location = New System.Drawing.Point(4, 20)
        Me.optPortrait.Margin = New System.Windows.Forms.Padding(4)
        Me.optPortrait.Name = "optPortrait"
        Me.optPortrait.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPortrait.Size = New System.Drawing.Size(132, 21)
        Me.optPortrait.TabIndex = 3
        Me.optPortrait.TabStop = True
        Me.optPortrait.Text = "Portrait"
        Me.optPortrait.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(153, 4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(122, 21)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Paper Size"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(122, 21)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Orientation"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txtStart)
        Me.Frame3.Controls.Add(Me.frmPDF)
        Me.Frame3.Controls.Add(Me.txtEnd)
        Me.Frame3.Controls.Add(Me.optForward)
        Me.Frame3.Controls.Add(Me.optReverse)
        Me.Frame3.Controls.Add(Me.txtPrinterInfo)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(3, 43)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(331, 145)
        Me.Frame3.TabIndex = 23
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Printing Information"
        '
        'txtStart
        '
        Me.txtStart.AcceptsReturn = True
        Me.txtStart.BackColor = System.Drawing.SystemColors.Window
        Me.txtStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStart.Location = New System.Drawing.Point(150, 88)
        Me.txtStart.Margin = New System.Windows.Forms.Padding(4)
        Me.txtStart.MaxLength = 0
        Me.txtStart.Name = "txtStart"
        Me.txtStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStart.Size = New System.Drawing.Size(66, 23)
        Me.txtStart.TabIndex = 6
        '
        'txtEnd
        '
        Me.txtEnd.AcceptsReturn = True
        Me.txtEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEnd.Location = New System.Drawing.Point(150, 111)
        Me.txtEnd.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEnd.MaxLength = 0
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEnd.Size = New System.Drawing.Size(66, 23)
        Me.txtEnd.TabIndex = 7
        '
        'optForward
        '
        Me.optForward.BackColor = System.Drawing.SystemColors.Control
        Me.optForward.Checked = True
        Me.optForward.Cursor = System.Windows.Forms.Cursors.Default
        Me.optForward.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optForward.Location = New System.Drawing.Point(234, 88)
        Me.optForward.Margin = New System.Windows.Forms.Padding(4)
        Me.optForward.Name = "optForward"
        Me.optForward.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optForward.Size = New System.Drawing.Size(76, 21)
        Me.optForward.TabIndex = 8
        Me.optForward.TabStop = True
        Me.optForward.Text = "Forward"
        Me.optForward.UseVisualStyleBackColor = False
        '
        'optReverse
        '
        Me.optReverse.BackColor = System.Drawing.SystemColors.Control
        Me.optReverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReverse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReverse.Location = New System.Drawing.Point(234, 111)
        Me.optReverse.Margin = New System.Windows.Forms.Padding(4)
        Me.optReverse.Name = "optReverse"
        Me.optReverse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReverse.Size = New System.Drawing.Size(76, 21)
        Me.optReverse.TabIndex = 9
        Me.optReverse.TabStop = True
        Me.optReverse.Text = "Reverse"
        Me.optReverse.UseVisualStyleBackColor = False
        '
        'txtPrinterInfo
        '
        Me.txtPrinterInfo.AcceptsReturn = True
        Me.txtPrinterInfo.BackColor = System.Drawing.SystemColors.Control
        Me.txtPrinterInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPrinterInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPrinterInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPrinterInfo.Location = New System.Drawing.Point(9, 20)
        Me.txtPrinterInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPrinterInfo.MaxLength = 0
        Me.txtPrinterInfo.Multiline = True
        Me.txtPrinterInfo.Name = "txtPrinterInfo"
        Me.txtPrinterInfo.ReadOnly = True
        Me.txtPrinterInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPrinterInfo.Size = New System.Drawing.Size(309, 50)
        Me.txtPrinterInfo.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(10, 88)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(122, 21)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Print Start"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 111)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(94, 21)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Print End"
        '
        'txtBrowse
        '
        Me.txtBrowse.AcceptsReturn = True
        Me.txtBrowse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBrowse.BackColor = System.Drawing.SystemColors.Window
        Me.txtBrowse.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBrowse.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBrowse.Location = New System.Drawing.Point(6, 20)
        Me.txtBrowse.Margin = New System.Windows.Forms.Padding(4)
        Me.txtBrowse.MaxLength = 0
        Me.txtBrowse.Name = "txtBrowse"
        Me.txtBrowse.ReadOnly = True
        Me.txtBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBrowse.Size = New System.Drawing.Size(583, 23)
        Me.txtBrowse.TabIndex = 1
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(597, 17)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(94, 26)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(613, 333)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(80, 35)
        Me.cmdCancel.TabIndex = 19
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(525, 333)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(80, 35)
        Me.cmdOK.TabIndex = 18
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'picRep
        '
        Me.picRep.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picRep.BackColor = System.Drawing.SystemColors.Window
        Me.picRep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRep.Cursor = System.Windows.Forms.Cursors.Default
        Me.picRep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picRep.Location = New System.Drawing.Point(339, 52)
        Me.picRep.Margin = New System.Windows.Forms.Padding(4)
        Me.picRep.Name = "picRep"
        Me.picRep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picRep.Size = New System.Drawing.Size(352, 272)
        Me.picRep.TabIndex = 22
        Me.picRep.TabStop = False
        '
        'cmdSaveTemplate
        '
        Me.cmdSaveTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSaveTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdSaveTemplate.Location = New System.Drawing.Point(254, 344)
        Me.cmdSaveTemplate.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
        Me.cmdSaveTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveTemplate.Size = New System.Drawing.Size(80, 25)
        Me.cmdSaveTemplate.TabIndex = 17
        Me.cmdSaveTemplate.Text = "Save"
        Me.cmdSaveTemplate.UseVisualStyleBackColor = False
        '
        'cmbStyleSheet
        '
        Me.cmbStyleSheet.BackColor = System.Drawing.SystemColors.Window
        Me.cmbStyleSheet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStyleSheet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbStyleSheet.Location = New System.Drawing.Point(6, 344)
        Me.cmbStyleSheet.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbStyleSheet.Name = "cmbStyleSheet"
        Me.cmbStyleSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbStyleSheet.Size = New System.Drawing.Size(244, 24)
        Me.cmbStyleSheet.TabIndex = 16
        Me.cmbStyleSheet.Text = "cmbStyleSheet"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtSpaceColumns)
        Me.Frame1.Controls.Add(Me.txtSpaceRows)
        Me.Frame1.Controls.Add(Me.txtLeftMargin)
        Me.Frame1.Controls.Add(Me.txtTopMargin)
        Me.Frame1.Controls.Add(Me.txtColumns)
        Me.Frame1.Controls.Add(Me.txtRows)
        Me.Frame1.Controls.Add(Me.lblSpaceRows)
        Me.Frame1.Controls.Add(Me.lblSpaceColumns)
        Me.Frame1.Controls.Add(Me.lblLeftMargin)
        Me.Frame1.Controls.Add(Me.lblTopMargin)
        Me.Frame1.Controls.Add(Me.lblColumns)
        Me.Frame1.Controls.Add(Me.lblRows)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 188)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(328, 154)
        Me.Frame1.TabIndex = 12
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Label Properties"
        '
        'txtSpaceColumns
        '
        Me.txtSpaceColumns.AcceptsReturn = True
        Me.txtSpaceColumns.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpaceColumns.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpaceColumns.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSpaceColumns.Location = New System.Drawing.Point(252, 118)
        Me.txtSpaceColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSpaceColumns.MaxLength = 0
        Me.txtSpaceColumns.Name = "txtSpaceColumns"
        Me.txtSpaceColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpaceColumns.Size = New System.Drawing.Size(66, 23)
        Me.txtSpaceColumns.TabIndex = 15
        Me.txtSpaceColumns.Text = "0"
        '
        'txtSpaceRows
        '
        Me.txtSpaceRows.AcceptsReturn = True
        Me.txtSpaceRows.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpaceRows.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpaceRows.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSpaceRows.Location = New System.Drawing.Point(252, 89)
        Me.txtSpaceRows.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSpaceRows.MaxLength = 0
        Me.txtSpaceRows.Name = "txtSpaceRows"
        Me.txtSpaceRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpaceRows.Size = New System.Drawing.Size(66, 23)
        Me.txtSpaceRows.TabIndex = 14
        Me.txtSpaceRows.Text = "0"
        '
        'txtLeftMargin
        '
        Me.txtLeftMargin.AcceptsReturn = True
        Me.txtLeftMargin.BackColor = System.Drawing.SystemColors.Window
        Me.txtLeftMargin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLeftMargin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLeftMargin.Location = New System.Drawing.Point(252, 49)
        Me.txtLeftMargin.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLeftMargin.MaxLength = 0
        Me.txtLeftMargin.Name = "txtLeftMargin"
        Me.txtLeftMargin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLeftMargin.Size = New System.Drawing.Size(66, 23)
        Me.txtLeftMargin.TabIndex = 13
        Me.txtLeftMargin.Text = "0"
        '
        'txtTopMargin
        '
        Me.txtTopMargin.AcceptsReturn = True
        Me.txtTopMargin.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopMargin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTopMargin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTopMargin.Location = New System.Drawing.Point(252, 20)
        Me.txtTopMargin.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTopMargin.MaxLength = 0
        Me.txtTopMargin.Name = "txtTopMargin"
        Me.txtTopMargin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTopMargin.Size = New System.Drawing.Size(66, 23)
        Me.txtTopMargin.TabIndex = 12
        Me.txtTopMargin.Text = "0"
        '
        'txtColumns
        '
        Me.txtColumns.AcceptsReturn = True
        Me.txtColumns.BackColor = System.Drawing.SystemColors.Window
        Me.txtColumns.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtColumns.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColumns.Location = New System.Drawing.Point(112, 49)
        Me.txtColumns.Margin = New System.Windows.Forms.Padding(4)
        Me.txtColumns.MaxLength = 0
        Me.txtColumns.Name = "txtColumns"
        Me.txtColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtColumns.Size = New System.Drawing.Size(28, 23)
        Me.txtColumns.TabIndex = 11
        Me.txtColumns.Text = "0"
        '
        'txtRows
        '
        Me.txtRows.AcceptsReturn = True
        Me.txtRows.BackColor = System.Drawing.SystemColors.Window
        Me.txtRows.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRows.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRows.Location = New System.Drawing.Point(112, 20)
        Me.txtRows.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRows.MaxLength = 0
        Me.txtRows.Name = "txtRows"
        Me.txtRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRows.Size = New System.Drawing.Size(28, 23)
        Me.txtRows.TabIndex = 10
        Me.txtRows.Text = "0"
        '
        'lblSpaceRows
        '
        Me.lblSpaceRows.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpaceRows.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpaceRows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpaceRows.Location = New System.Drawing.Point(13, 90)
        Me.lblSpaceRows.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSpaceRows.Name = "lblSpaceRows"
        Me.lblSpaceRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpaceRows.Size = New System.Drawing.Size(231, 21)
        Me.lblSpaceRows.TabIndex = 18
        Me.lblSpaceRows.Text = "Space Between Rows"
        Me.lblSpaceRows.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpaceColumns
        '
        Me.lblSpaceColumns.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpaceColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpaceColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpaceColumns.Location = New System.Drawing.Point(16, 119)
        Me.lblSpaceColumns.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSpaceColumns.Name = "lblSpaceColumns"
        Me.lblSpaceColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpaceColumns.Size = New System.Drawing.Size(228, 21)
        Me.lblSpaceColumns.TabIndex = 17
        Me.lblSpaceColumns.Text = "Space Between Columns"
        Me.lblSpaceColumns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLeftMargin
        '
        Me.lblLeftMargin.BackColor = System.Drawing.SystemColors.Control
        Me.lblLeftMargin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLeftMargin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLeftMargin.Location = New System.Drawing.Point(159, 49)
        Me.lblLeftMargin.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLeftMargin.Name = "lblLeftMargin"
        Me.lblLeftMargin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLeftMargin.Size = New System.Drawing.Size(85, 21)
        Me.lblLeftMargin.TabIndex = 16
        Me.lblLeftMargin.Text = "Left Margin"
        '
        'lblTopMargin
        '
        Me.lblTopMargin.BackColor = System.Drawing.SystemColors.Control
        Me.lblTopMargin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTopMargin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTopMargin.Location = New System.Drawing.Point(159, 20)
        Me.lblTopMargin.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTopMargin.Name = "lblTopMargin"
        Me.lblTopMargin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTopMargin.Size = New System.Drawing.Size(85, 21)
        Me.lblTopMargin.TabIndex = 15
        Me.lblTopMargin.Text = "Top Margin"
        '
        'lblColumns
        '
        Me.lblColumns.BackColor = System.Drawing.SystemColors.Control
        Me.lblColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColumns.Location = New System.Drawing.Point(9, 49)
        Me.lblColumns.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblColumns.Size = New System.Drawing.Size(85, 21)
        Me.lblColumns.TabIndex = 14
        Me.lblColumns.Text = "Columns"
        '
        'lblRows
        '
        Me.lblRows.BackColor = System.Drawing.SystemColors.Control
        Me.lblRows.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRows.Location = New System.Drawing.Point(9, 20)
        Me.lblRows.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRows.Size = New System.Drawing.Size(85, 21)
        Me.lblRows.TabIndex = 13
        Me.lblRows.Text = "Rows"
        '
        'tmrPreview
        '
        '
        'PDFLabelDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(705, 377)
        Me.Controls.Add(Me.txtBrowse)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.picRep)
        Me.Controls.Add(Me.cmdSaveTemplate)
        Me.Controls.Add(Me.cmbStyleSheet)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Global.lormeza.My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 25)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PDFLabelDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save to PDF"
        Me.frmPDF.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.picRep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmrPreview As System.Windows.Forms.Timer
#End Region
End Class
