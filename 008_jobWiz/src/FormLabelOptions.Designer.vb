<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLabelOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    Public ToolTip1 As ToolTip
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdEdit As System.Windows.Forms.Button
    Public WithEvents cmbTemplatesList As System.Windows.Forms.ComboBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents chkPalletLegalSize As System.Windows.Forms.CheckBox
    Public WithEvents chkContainerLegalSize As System.Windows.Forms.CheckBox
    Public WithEvents chkPathDefault As System.Windows.Forms.CheckBox
    Public WithEvents chkTrayDefault As System.Windows.Forms.CheckBox
    Public WithEvents chkPrinterDefault As System.Windows.Forms.CheckBox
    Public WithEvents cmdBrowse As System.Windows.Forms.Button
    Public WithEvents txtLabelPath As System.Windows.Forms.TextBox
    Public WithEvents chkPalletPrint As System.Windows.Forms.CheckBox
    Public WithEvents chkBundlePrint As System.Windows.Forms.CheckBox
    Public WithEvents chkContainerPrint As System.Windows.Forms.CheckBox
    Public WithEvents chkPalletSave As System.Windows.Forms.CheckBox
    Public WithEvents chkBundleSave As System.Windows.Forms.CheckBox
    Public WithEvents chkContainerSave As System.Windows.Forms.CheckBox
    Public WithEvents chkContainerStackable As System.Windows.Forms.CheckBox
    Public WithEvents chkBundleStackable As System.Windows.Forms.CheckBox
    Public WithEvents lblPallet As System.Windows.Forms.Label
    Public WithEvents lblBundle As System.Windows.Forms.Label
    Public WithEvents lblContainer As System.Windows.Forms.Label
    Public WithEvents fraLabels As System.Windows.Forms.Panel
    Public WithEvents cmbLabelPrinter As System.Windows.Forms.ComboBox
    Public WithEvents cmbLabelTray As System.Windows.Forms.ComboBox
    Public WithEvents lblLabelPathError As System.Windows.Forms.Label
    Public WithEvents lblPrintTo As System.Windows.Forms.Label
    Public WithEvents lblLabelTray As System.Windows.Forms.Label
    Public WithEvents lblLabelSaveTo As System.Windows.Forms.Label
    Public WithEvents fraLabelOptions As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLabelOptions))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtLabelPath = New System.Windows.Forms.TextBox()
        Me.chkContainerStackable = New System.Windows.Forms.CheckBox()
        Me.chkBundleStackable = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmbTemplatesList = New System.Windows.Forms.ComboBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.fraLabelOptions = New System.Windows.Forms.Panel()
        Me.chkPalletLegalSize = New System.Windows.Forms.CheckBox()
        Me.chkContainerLegalSize = New System.Windows.Forms.CheckBox()
        Me.chkPathDefault = New System.Windows.Forms.CheckBox()
        Me.chkTrayDefault = New System.Windows.Forms.CheckBox()
        Me.chkPrinterDefault = New System.Windows.Forms.CheckBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.fraLabels = New System.Windows.Forms.Panel()
        Me.chkPalletPrint = New System.Windows.Forms.CheckBox()
        Me.chkBundlePrint = New System.Windows.Forms.CheckBox()
        Me.chkContainerPrint = New System.Windows.Forms.CheckBox()
        Me.chkPalletSave = New System.Windows.Forms.CheckBox()
        Me.chkBundleSave = New System.Windows.Forms.CheckBox()
        Me.chkContainerSave = New System.Windows.Forms.CheckBox()
        Me.lblPallet = New System.Windows.Forms.Label()
        Me.lblBundle = New System.Windows.Forms.Label()
        Me.lblContainer = New System.Windows.Forms.Label()
        Me.cmbLabelPrinter = New System.Windows.Forms.ComboBox()
        Me.cmbLabelTray = New System.Windows.Forms.ComboBox()
        Me.lblLabelPathError = New System.Windows.Forms.Label()
        Me.lblPrintTo = New System.Windows.Forms.Label()
        Me.lblLabelTray = New System.Windows.Forms.Label()
        Me.lblLabelSaveTo = New System.Windows.Forms.Label()
        Me.fraLabelOptions.SuspendLayout()
        Me.fraLabels.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLabelPath
        '
        Me.txtLabelPath.AcceptsReturn = True
        Me.txtLabelPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtLabelPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLabelPath.Enabled = False
        Me.txtLabelPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabelPath.Location = New System.Drawing.Point(19, 207)
        Me.txtLabelPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLabelPath.MaxLength = 0
        Me.txtLabelPath.Name = "txtLabelPath"
        Me.txtLabelPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLabelPath.Size = New System.Drawing.Size(308, 23)
        Me.txtLabelPath.TabIndex = 6
        Me.txtLabelPath.Text = "<Click to change>"
        Me.ToolTip1.SetToolTip(Me.txtLabelPath, "Folder to print reports to")
        '
        'chkContainerStackable
        '
        Me.chkContainerStackable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkContainerStackable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkContainerStackable.Enabled = False
        Me.chkContainerStackable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkContainerStackable.Location = New System.Drawing.Point(345, 20)
        Me.chkContainerStackable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkContainerStackable.Name = "chkContainerStackable"
        Me.chkContainerStackable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkContainerStackable.Size = New System.Drawing.Size(85, 21)
        Me.chkContainerStackable.TabIndex = 5
        Me.chkContainerStackable.Text = "Stackable"
        Me.ToolTip1.SetToolTip(Me.chkContainerStackable, "Print container labels in stackable mode")
        Me.chkContainerStackable.UseVisualStyleBackColor = False
        '
        'chkBundleStackable
        '
        Me.chkBundleStackable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkBundleStackable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBundleStackable.Enabled = False
        Me.chkBundleStackable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBundleStackable.Location = New System.Drawing.Point(345, 49)
        Me.chkBundleStackable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkBundleStackable.Name = "chkBundleStackable"
        Me.chkBundleStackable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBundleStackable.Size = New System.Drawing.Size(85, 21)
        Me.chkBundleStackable.TabIndex = 4
        Me.chkBundleStackable.Text = "Stackable"
        Me.ToolTip1.SetToolTip(Me.chkBundleStackable, "Print bundle labels in stackable mode")
        Me.chkBundleStackable.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(395, 295)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 25
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Location = New System.Drawing.Point(9, 280)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(113, 46)
        Me.cmdDelete.TabIndex = 14
        Me.cmdDelete.Text = "Delete Template"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdEdit
        '
        Me.cmdEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEdit.ForeColor = System.Drawing.Color.White
        Me.cmdEdit.Location = New System.Drawing.Point(131, 280)
        Me.cmdEdit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEdit.Size = New System.Drawing.Size(113, 46)
        Me.cmdEdit.TabIndex = 12
        Me.cmdEdit.Text = "Save Template"
        Me.cmdEdit.UseVisualStyleBackColor = False
        '
        'cmbTemplatesList
        '
        Me.cmbTemplatesList.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTemplatesList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTemplatesList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTemplatesList.Location = New System.Drawing.Point(9, 248)
        Me.cmbTemplatesList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbTemplatesList.Name = "cmbTemplatesList"
        Me.cmbTemplatesList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTemplatesList.Size = New System.Drawing.Size(235, 24)
        Me.cmbTemplatesList.TabIndex = 11
        Me.cmbTemplatesList.Tag = "excludefromtemplate"
        Me.cmbTemplatesList.Text = "cmbTemplatesList"
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.ForeColor = System.Drawing.Color.White
        Me.cmdOk.Location = New System.Drawing.Point(486, 295)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(85, 31)
        Me.cmdOk.TabIndex = 10
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'fraLabelOptions
        '
        Me.fraLabelOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraLabelOptions.Controls.Add(Me.chkPalletLegalSize)
        Me.fraLabelOptions.Controls.Add(Me.chkContainerLegalSize)
        Me.fraLabelOptions.Controls.Add(Me.chkPathDefault)
        Me.fraLabelOptions.Controls.Add(Me.chkTrayDefault)
        Me.fraLabelOptions.Controls.Add(Me.chkPrinterDefault)
        Me.fraLabelOptions.Controls.Add(Me.cmdBrowse)
        Me.fraLabelOptions.Controls.Add(Me.txtLabelPath)
        Me.fraLabelOptions.Controls.Add(Me.fraLabels)
        Me.fraLabelOptions.Controls.Add(Me.cmbLabelPrinter)
        Me.fraLabelOptions.Controls.Add(Me.cmbLabelTray)
        Me.fraLabelOptions.Controls.Add(Me.lblLabelPathError)
        Me.fraLabelOptions.Controls.Add(Me.lblPrintTo)
        Me.fraLabelOptions.Controls.Add(Me.lblLabelTray)
        Me.fraLabelOptions.Controls.Add(Me.lblLabelSaveTo)
        Me.fraLabelOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraLabelOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLabelOptions.Location = New System.Drawing.Point(0, 0)
        Me.fraLabelOptions.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraLabelOptions.Name = "fraLabelOptions"
        Me.fraLabelOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLabelOptions.Size = New System.Drawing.Size(574, 241)
        Me.fraLabelOptions.TabIndex = 0
        '
        'chkPalletLegalSize
        '
        Me.chkPalletLegalSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPalletLegalSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPalletLegalSize.Enabled = False
        Me.chkPalletLegalSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPalletLegalSize.Location = New System.Drawing.Point(457, 75)
        Me.chkPalletLegalSize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPalletLegalSize.Name = "chkPalletLegalSize"
        Me.chkPalletLegalSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPalletLegalSize.Size = New System.Drawing.Size(104, 35)
        Me.chkPalletLegalSize.TabIndex = 30
        Me.chkPalletLegalSize.Text = "Legal Size"
        Me.chkPalletLegalSize.UseVisualStyleBackColor = False
        '
        'chkContainerLegalSize
        '
        Me.chkContainerLegalSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkContainerLegalSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkContainerLegalSize.Enabled = False
        Me.chkContainerLegalSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkContainerLegalSize.Location = New System.Drawing.Point(457, 30)
        Me.chkContainerLegalSize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkContainerLegalSize.Name = "chkContainerLegalSize"
        Me.chkContainerLegalSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkContainerLegalSize.Size = New System.Drawing.Size(104, 37)
        Me.chkContainerLegalSize.TabIndex = 29
        Me.chkContainerLegalSize.Text = "Legal Size"
        Me.chkContainerLegalSize.UseVisualStyleBackColor = False
        '
        'chkPathDefault
        '
        Me.chkPathDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPathDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPathDefault.Enabled = False
        Me.chkPathDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPathDefault.Location = New System.Drawing.Point(420, 208)
        Me.chkPathDefault.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPathDefault.Name = "chkPathDefault"
        Me.chkPathDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPathDefault.Size = New System.Drawing.Size(94, 21)
        Me.chkPathDefault.TabIndex = 28
        Me.chkPathDefault.Text = "Default"
        Me.chkPathDefault.UseVisualStyleBackColor = False
        '
        'chkTrayDefault
        '
        Me.chkTrayDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkTrayDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTrayDefault.Enabled = False
        Me.chkTrayDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTrayDefault.Location = New System.Drawing.Point(309, 160)
        Me.chkTrayDefault.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkTrayDefault.Name = "chkTrayDefault"
        Me.chkTrayDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTrayDefault.Size = New System.Drawing.Size(94, 21)
        Me.chkTrayDefault.TabIndex = 27
        Me.chkTrayDefault.Text = "Default"
        Me.chkTrayDefault.UseVisualStyleBackColor = False
        '
        'chkPrinterDefault
        '
        Me.chkPrinterDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPrinterDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPrinterDefault.Enabled = False
        Me.chkPrinterDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPrinterDefault.Location = New System.Drawing.Point(309, 130)
        Me.chkPrinterDefault.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPrinterDefault.Name = "chkPrinterDefault"
        Me.chkPrinterDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPrinterDefault.Size = New System.Drawing.Size(94, 21)
        Me.chkPrinterDefault.TabIndex = 26
        Me.chkPrinterDefault.Text = "Default"
        Me.chkPrinterDefault.UseVisualStyleBackColor = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowse.CausesValidation = False
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(336, 206)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(76, 25)
        Me.cmdBrowse.TabIndex = 13
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'fraLabels
        '
        Me.fraLabels.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.fraLabels.Controls.Add(Me.chkPalletPrint)
        Me.fraLabels.Controls.Add(Me.chkBundlePrint)
        Me.fraLabels.Controls.Add(Me.chkContainerPrint)
        Me.fraLabels.Controls.Add(Me.chkPalletSave)
        Me.fraLabels.Controls.Add(Me.chkBundleSave)
        Me.fraLabels.Controls.Add(Me.chkContainerSave)
        Me.fraLabels.Controls.Add(Me.chkContainerStackable)
        Me.fraLabels.Controls.Add(Me.chkBundleStackable)
        Me.fraLabels.Controls.Add(Me.lblPallet)
        Me.fraLabels.Controls.Add(Me.lblBundle)
        Me.fraLabels.Controls.Add(Me.lblContainer)
        Me.fraLabels.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLabels.Location = New System.Drawing.Point(9, 10)
        Me.fraLabels.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.fraLabels.Name = "fraLabels"
        Me.fraLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraLabels.Size = New System.Drawing.Size(440, 110)
        Me.fraLabels.TabIndex = 3
        Me.fraLabels.Text = "Labels"
        '
        'chkPalletPrint
        '
        Me.chkPalletPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPalletPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPalletPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPalletPrint.Location = New System.Drawing.Point(252, 79)
        Me.chkPalletPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPalletPrint.Name = "chkPalletPrint"
        Me.chkPalletPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPalletPrint.Size = New System.Drawing.Size(85, 21)
        Me.chkPalletPrint.TabIndex = 24
        Me.chkPalletPrint.Text = "Print"
        Me.chkPalletPrint.UseVisualStyleBackColor = False
        '
        'chkBundlePrint
        '
        Me.chkBundlePrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkBundlePrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBundlePrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBundlePrint.Location = New System.Drawing.Point(252, 49)
        Me.chkBundlePrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkBundlePrint.Name = "chkBundlePrint"
        Me.chkBundlePrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBundlePrint.Size = New System.Drawing.Size(85, 21)
        Me.chkBundlePrint.TabIndex = 23
        Me.chkBundlePrint.Text = "Print"
        Me.chkBundlePrint.UseVisualStyleBackColor = False
        '
        'chkContainerPrint
        '
        Me.chkContainerPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkContainerPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkContainerPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkContainerPrint.Location = New System.Drawing.Point(252, 20)
        Me.chkContainerPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkContainerPrint.Name = "chkContainerPrint"
        Me.chkContainerPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkContainerPrint.Size = New System.Drawing.Size(85, 21)
        Me.chkContainerPrint.TabIndex = 22
        Me.chkContainerPrint.Text = "Print"
        Me.chkContainerPrint.UseVisualStyleBackColor = False
        '
        'chkPalletSave
        '
        Me.chkPalletSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkPalletSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPalletSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPalletSave.Location = New System.Drawing.Point(153, 79)
        Me.chkPalletSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPalletSave.Name = "chkPalletSave"
        Me.chkPalletSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPalletSave.Size = New System.Drawing.Size(93, 21)
        Me.chkPalletSave.TabIndex = 21
        Me.chkPalletSave.Text = "Save"
        Me.chkPalletSave.UseVisualStyleBackColor = False
        '
        'chkBundleSave
        '
        Me.chkBundleSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkBundleSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBundleSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBundleSave.Location = New System.Drawing.Point(153, 49)
        Me.chkBundleSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkBundleSave.Name = "chkBundleSave"
        Me.chkBundleSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBundleSave.Size = New System.Drawing.Size(93, 21)
        Me.chkBundleSave.TabIndex = 20
        Me.chkBundleSave.Text = "Save"
        Me.chkBundleSave.UseVisualStyleBackColor = False
        '
        'chkContainerSave
        '
        Me.chkContainerSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkContainerSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkContainerSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkContainerSave.Location = New System.Drawing.Point(153, 20)
        Me.chkContainerSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkContainerSave.Name = "chkContainerSave"
        Me.chkContainerSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkContainerSave.Size = New System.Drawing.Size(93, 21)
        Me.chkContainerSave.TabIndex = 16
        Me.chkContainerSave.Text = "Save"
        Me.chkContainerSave.UseVisualStyleBackColor = False
        '
        'lblPallet
        '
        Me.lblPallet.BackColor = System.Drawing.Color.Transparent
        Me.lblPallet.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPallet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPallet.Location = New System.Drawing.Point(9, 79)
        Me.lblPallet.Name = "lblPallet"
        Me.lblPallet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPallet.Size = New System.Drawing.Size(138, 21)
        Me.lblPallet.TabIndex = 19
        Me.lblPallet.Text = "Pallet/Monotainer"
        '
        'lblBundle
        '
        Me.lblBundle.BackColor = System.Drawing.Color.Transparent
        Me.lblBundle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBundle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBundle.Location = New System.Drawing.Point(9, 49)
        Me.lblBundle.Name = "lblBundle"
        Me.lblBundle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBundle.Size = New System.Drawing.Size(138, 21)
        Me.lblBundle.TabIndex = 18
        Me.lblBundle.Text = "Bundle"
        '
        'lblContainer
        '
        Me.lblContainer.BackColor = System.Drawing.Color.Transparent
        Me.lblContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContainer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblContainer.Location = New System.Drawing.Point(9, 20)
        Me.lblContainer.Name = "lblContainer"
        Me.lblContainer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblContainer.Size = New System.Drawing.Size(138, 21)
        Me.lblContainer.TabIndex = 17
        Me.lblContainer.Text = "Container"
        '
        'cmbLabelPrinter
        '
        Me.cmbLabelPrinter.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLabelPrinter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLabelPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLabelPrinter.Enabled = False
        Me.cmbLabelPrinter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLabelPrinter.Location = New System.Drawing.Point(94, 128)
        Me.cmbLabelPrinter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbLabelPrinter.Name = "cmbLabelPrinter"
        Me.cmbLabelPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLabelPrinter.Size = New System.Drawing.Size(206, 24)
        Me.cmbLabelPrinter.TabIndex = 2
        '
        'cmbLabelTray
        '
        Me.cmbLabelTray.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLabelTray.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLabelTray.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLabelTray.Enabled = False
        Me.cmbLabelTray.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLabelTray.Location = New System.Drawing.Point(94, 158)
        Me.cmbLabelTray.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbLabelTray.Name = "cmbLabelTray"
        Me.cmbLabelTray.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLabelTray.Size = New System.Drawing.Size(206, 24)
        Me.cmbLabelTray.TabIndex = 1
        '
        'lblLabelPathError
        '
        Me.lblLabelPathError.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblLabelPathError.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLabelPathError.ForeColor = System.Drawing.Color.Red
        Me.lblLabelPathError.Location = New System.Drawing.Point(185, 188)
        Me.lblLabelPathError.Name = "lblLabelPathError"
        Me.lblLabelPathError.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLabelPathError.Size = New System.Drawing.Size(339, 16)
        Me.lblLabelPathError.TabIndex = 15
        '
        'lblPrintTo
        '
        Me.lblPrintTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblPrintTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrintTo.Enabled = False
        Me.lblPrintTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrintTo.Location = New System.Drawing.Point(19, 130)
        Me.lblPrintTo.Name = "lblPrintTo"
        Me.lblPrintTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrintTo.Size = New System.Drawing.Size(69, 21)
        Me.lblPrintTo.TabIndex = 9
        Me.lblPrintTo.Text = "Printer:"
        '
        'lblLabelTray
        '
        Me.lblLabelTray.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblLabelTray.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLabelTray.Enabled = False
        Me.lblLabelTray.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLabelTray.Location = New System.Drawing.Point(19, 160)
        Me.lblLabelTray.Name = "lblLabelTray"
        Me.lblLabelTray.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLabelTray.Size = New System.Drawing.Size(69, 21)
        Me.lblLabelTray.TabIndex = 8
        Me.lblLabelTray.Text = "Tray:"
        '
        'lblLabelSaveTo
        '
        Me.lblLabelSaveTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblLabelSaveTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLabelSaveTo.Enabled = False
        Me.lblLabelSaveTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLabelSaveTo.Location = New System.Drawing.Point(19, 187)
        Me.lblLabelSaveTo.Name = "lblLabelSaveTo"
        Me.lblLabelSaveTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLabelSaveTo.Size = New System.Drawing.Size(170, 16)
        Me.lblLabelSaveTo.TabIndex = 7
        Me.lblLabelSaveTo.Text = "Save To:"
        '
        'FormLabelOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(582, 330)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmbTemplatesList)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.fraLabelOptions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(1686, 249)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLabelOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Label Templates - Canadian Sort"
        Me.fraLabelOptions.ResumeLayout(False)
        Me.fraLabelOptions.PerformLayout()
        Me.fraLabels.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
