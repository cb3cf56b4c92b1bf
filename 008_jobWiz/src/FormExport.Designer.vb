<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExport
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

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtDelimeter As System.Windows.Forms.TextBox
    Public WithEvents cmdFindTemplate As System.Windows.Forms.Button
    Public WithEvents txtTemplate As System.Windows.Forms.TextBox
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents chkReverseSortOrder As System.Windows.Forms.CheckBox
    Public WithEvents chkUnSortAtEnd As System.Windows.Forms.CheckBox
    Public WithEvents chkOrigOrder As System.Windows.Forms.CheckBox
    Public WithEvents frmOrder As System.Windows.Forms.GroupBox
    Public WithEvents chkOnlySorted As System.Windows.Forms.CheckBox
    Public WithEvents chkCanadian As System.Windows.Forms.CheckBox
    Public WithEvents chkForeign As System.Windows.Forms.CheckBox
    Public WithEvents chkUncoded As System.Windows.Forms.CheckBox
    Public WithEvents chkUncorrectable As System.Windows.Forms.CheckBox
    Public WithEvents chkCorrected As System.Windows.Forms.CheckBox
    Public WithEvents chkValid As System.Windows.Forms.CheckBox
    Public WithEvents frmRecords As System.Windows.Forms.GroupBox
    Public WithEvents chkAddCorrectionFields As System.Windows.Forms.CheckBox
    Public WithEvents chkExportColumnHeaders As System.Windows.Forms.CheckBox
    Public WithEvents chkAddStatus As System.Windows.Forms.CheckBox
    Public WithEvents chkAddAddressComponents As System.Windows.Forms.CheckBox
    Public WithEvents chkSurroundQuotes As System.Windows.Forms.CheckBox
    Public WithEvents chkAddLeadingZeros As System.Windows.Forms.CheckBox
    Public WithEvents chkIncludeOrigDB As System.Windows.Forms.CheckBox
    Public WithEvents chkAddOriginalAddr As System.Windows.Forms.CheckBox
    Public WithEvents chkExtraControl As System.Windows.Forms.CheckBox
    Public WithEvents frmColumns As System.Windows.Forms.GroupBox
    Public WithEvents Dbtype As System.Windows.Forms.ComboBox
    Public WithEvents cmdBrowse As System.Windows.Forms.Button
    Public WithEvents txtFilename As System.Windows.Forms.TextBox
    Public WithEvents lblDelimeter As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExport))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.txtDelimeter = New System.Windows.Forms.TextBox
        Me.cmdFindTemplate = New System.Windows.Forms.Button
        Me.txtTemplate = New System.Windows.Forms.TextBox
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.frmOrder = New System.Windows.Forms.GroupBox
        Me.chkReverseSortOrder = New System.Windows.Forms.CheckBox
        Me.chkUnSortAtEnd = New System.Windows.Forms.CheckBox
        Me.chkOrigOrder = New System.Windows.Forms.CheckBox
        Me.frmRecords = New System.Windows.Forms.GroupBox
        Me.chkOnlySorted = New System.Windows.Forms.CheckBox
        Me.chkCanadian = New System.Windows.Forms.CheckBox
        Me.chkForeign = New System.Windows.Forms.CheckBox
        Me.chkUncoded = New System.Windows.Forms.CheckBox
        Me.chkUncorrectable = New System.Windows.Forms.CheckBox
        Me.chkCorrected = New System.Windows.Forms.CheckBox
        Me.chkValid = New System.Windows.Forms.CheckBox
        Me.frmColumns = New System.Windows.Forms.GroupBox
        Me.chkAddCorrectionFields = New System.Windows.Forms.CheckBox
        Me.chkExportColumnHeaders = New System.Windows.Forms.CheckBox
        Me.chkAddStatus = New System.Windows.Forms.CheckBox
        Me.chkAddAddressComponents = New System.Windows.Forms.CheckBox
        Me.chkSurroundQuotes = New System.Windows.Forms.CheckBox
        Me.chkAddLeadingZeros = New System.Windows.Forms.CheckBox
        Me.chkIncludeOrigDB = New System.Windows.Forms.CheckBox
        Me.chkAddOriginalAddr = New System.Windows.Forms.CheckBox
        Me.chkExtraControl = New System.Windows.Forms.CheckBox
        Me.Dbtype = New System.Windows.Forms.ComboBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.txtFilename = New System.Windows.Forms.TextBox
        Me.lblDelimeter = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.frmOrder.SuspendLayout()
        Me.frmRecords.SuspendLayout()
        Me.frmColumns.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDelimeter
        '
        Me.txtDelimeter.AcceptsReturn = True
        Me.txtDelimeter.BackColor = System.Drawing.SystemColors.Window
        Me.txtDelimeter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDelimeter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDelimeter.Location = New System.Drawing.Point(371, 40)
        Me.txtDelimeter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDelimeter.MaxLength = 1
        Me.txtDelimeter.Name = "txtDelimeter"
        Me.txtDelimeter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDelimeter.Size = New System.Drawing.Size(19, 23)
        Me.txtDelimeter.TabIndex = 29
        Me.txtDelimeter.Visible = False
        '
        'cmdFindTemplate
        '
        Me.cmdFindTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFindTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdFindTemplate.Location = New System.Drawing.Point(390, 6)
        Me.cmdFindTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFindTemplate.Name = "cmdFindTemplate"
        Me.cmdFindTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindTemplate.Size = New System.Drawing.Size(149, 31)
        Me.cmdFindTemplate.TabIndex = 26
        Me.cmdFindTemplate.Text = "Load Template"
        Me.cmdFindTemplate.UseVisualStyleBackColor = False
        Me.cmdFindTemplate.Visible = False
        '
        'txtTemplate
        '
        Me.txtTemplate.AcceptsReturn = True
        Me.txtTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.txtTemplate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTemplate.Location = New System.Drawing.Point(390, 40)
        Me.txtTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTemplate.MaxLength = 0
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTemplate.Size = New System.Drawing.Size(291, 23)
        Me.txtTemplate.TabIndex = 25
        Me.txtTemplate.Visible = False
        '
        'cmdBack
        '
        Me.cmdBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBack.ForeColor = System.Drawing.Color.White
        Me.cmdBack.Location = New System.Drawing.Point(409, 6)
        Me.cmdBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBack.Size = New System.Drawing.Size(85, 31)
        Me.cmdBack.TabIndex = 10
        Me.cmdBack.Text = "< Back"
        Me.cmdBack.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.Enabled = False
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Location = New System.Drawing.Point(502, 6)
        Me.cmdNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(85, 31)
        Me.cmdNext.TabIndex = 9
        Me.cmdNext.Text = "Next >"
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(595, 6)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'frmOrder
        '
        Me.frmOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmOrder.Controls.Add(Me.chkReverseSortOrder)
        Me.frmOrder.Controls.Add(Me.chkUnSortAtEnd)
        Me.frmOrder.Controls.Add(Me.chkOrigOrder)
        Me.frmOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmOrder.Location = New System.Drawing.Point(485, 79)
        Me.frmOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmOrder.Name = "frmOrder"
        Me.frmOrder.Padding = New System.Windows.Forms.Padding(0)
        Me.frmOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmOrder.Size = New System.Drawing.Size(197, 247)
        Me.frmOrder.TabIndex = 7
        Me.frmOrder.TabStop = False
        Me.frmOrder.Text = "Order"
        '
        'chkReverseSortOrder
        '
        Me.chkReverseSortOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkReverseSortOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReverseSortOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkReverseSortOrder.Location = New System.Drawing.Point(9, 150)
        Me.chkReverseSortOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkReverseSortOrder.Name = "chkReverseSortOrder"
        Me.chkReverseSortOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReverseSortOrder.Size = New System.Drawing.Size(178, 60)
        Me.chkReverseSortOrder.TabIndex = 24
        Me.chkReverseSortOrder.Text = "Export In Reverse Sort Order"
        Me.chkReverseSortOrder.UseVisualStyleBackColor = False
        '
        'chkUnSortAtEnd
        '
        Me.chkUnSortAtEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUnSortAtEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUnSortAtEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUnSortAtEnd.Location = New System.Drawing.Point(9, 90)
        Me.chkUnSortAtEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUnSortAtEnd.Name = "chkUnSortAtEnd"
        Me.chkUnSortAtEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUnSortAtEnd.Size = New System.Drawing.Size(178, 60)
        Me.chkUnSortAtEnd.TabIndex = 23
        Me.chkUnSortAtEnd.Text = "Unsorted Records at the End"
        Me.chkUnSortAtEnd.UseVisualStyleBackColor = False
        '
        'chkOrigOrder
        '
        Me.chkOrigOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkOrigOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOrigOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOrigOrder.Location = New System.Drawing.Point(9, 30)
        Me.chkOrigOrder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOrigOrder.Name = "chkOrigOrder"
        Me.chkOrigOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOrigOrder.Size = New System.Drawing.Size(178, 60)
        Me.chkOrigOrder.TabIndex = 22
        Me.chkOrigOrder.Text = "Export in Original Order"
        Me.chkOrigOrder.UseVisualStyleBackColor = False
        '
        'frmRecords
        '
        Me.frmRecords.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmRecords.Controls.Add(Me.chkOnlySorted)
        Me.frmRecords.Controls.Add(Me.chkCanadian)
        Me.frmRecords.Controls.Add(Me.chkForeign)
        Me.frmRecords.Controls.Add(Me.chkUncoded)
        Me.frmRecords.Controls.Add(Me.chkUncorrectable)
        Me.frmRecords.Controls.Add(Me.chkCorrected)
        Me.frmRecords.Controls.Add(Me.chkValid)
        Me.frmRecords.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmRecords.Location = New System.Drawing.Point(280, 79)
        Me.frmRecords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmRecords.Name = "frmRecords"
        Me.frmRecords.Padding = New System.Windows.Forms.Padding(0)
        Me.frmRecords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmRecords.Size = New System.Drawing.Size(197, 247)
        Me.frmRecords.TabIndex = 6
        Me.frmRecords.TabStop = False
        Me.frmRecords.Text = "Records"
        '
        'chkOnlySorted
        '
        Me.chkOnlySorted.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkOnlySorted.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOnlySorted.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOnlySorted.Location = New System.Drawing.Point(9, 197)
        Me.chkOnlySorted.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOnlySorted.Name = "chkOnlySorted"
        Me.chkOnlySorted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOnlySorted.Size = New System.Drawing.Size(178, 41)
        Me.chkOnlySorted.TabIndex = 21
        Me.chkOnlySorted.Text = "Only Sorted Records"
        Me.chkOnlySorted.UseVisualStyleBackColor = False
        '
        'chkCanadian
        '
        Me.chkCanadian.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCanadian.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCanadian.Enabled = False
        Me.chkCanadian.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCanadian.Location = New System.Drawing.Point(37, 49)
        Me.chkCanadian.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCanadian.Name = "chkCanadian"
        Me.chkCanadian.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCanadian.Size = New System.Drawing.Size(150, 21)
        Me.chkCanadian.TabIndex = 20
        Me.chkCanadian.Text = "Canadian"
        Me.chkCanadian.UseVisualStyleBackColor = False
        '
        'chkForeign
        '
        Me.chkForeign.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkForeign.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkForeign.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkForeign.Location = New System.Drawing.Point(9, 79)
        Me.chkForeign.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkForeign.Name = "chkForeign"
        Me.chkForeign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkForeign.Size = New System.Drawing.Size(169, 21)
        Me.chkForeign.TabIndex = 19
        Me.chkForeign.Text = "Foreign"
        Me.chkForeign.UseVisualStyleBackColor = False
        '
        'chkUncoded
        '
        Me.chkUncoded.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUncoded.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncoded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncoded.Location = New System.Drawing.Point(9, 30)
        Me.chkUncoded.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUncoded.Name = "chkUncoded"
        Me.chkUncoded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncoded.Size = New System.Drawing.Size(169, 21)
        Me.chkUncoded.TabIndex = 18
        Me.chkUncoded.Text = "Uncoded"
        Me.chkUncoded.UseVisualStyleBackColor = False
        '
        'chkUncorrectable
        '
        Me.chkUncorrectable.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkUncorrectable.Checked = True
        Me.chkUncorrectable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUncorrectable.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUncorrectable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUncorrectable.Location = New System.Drawing.Point(9, 167)
        Me.chkUncorrectable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUncorrectable.Name = "chkUncorrectable"
        Me.chkUncorrectable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUncorrectable.Size = New System.Drawing.Size(169, 21)
        Me.chkUncorrectable.TabIndex = 17
        Me.chkUncorrectable.Text = "Uncorrectable"
        Me.chkUncorrectable.UseVisualStyleBackColor = False
        '
        'chkCorrected
        '
        Me.chkCorrected.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkCorrected.Checked = True
        Me.chkCorrected.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCorrected.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCorrected.Location = New System.Drawing.Point(9, 108)
        Me.chkCorrected.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCorrected.Name = "chkCorrected"
        Me.chkCorrected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrected.Size = New System.Drawing.Size(169, 21)
        Me.chkCorrected.TabIndex = 16
        Me.chkCorrected.Text = "Corrected"
        Me.chkCorrected.UseVisualStyleBackColor = False
        '
        'chkValid
        '
        Me.chkValid.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkValid.Checked = True
        Me.chkValid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValid.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkValid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkValid.Location = New System.Drawing.Point(9, 138)
        Me.chkValid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkValid.Name = "chkValid"
        Me.chkValid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkValid.Size = New System.Drawing.Size(169, 21)
        Me.chkValid.TabIndex = 15
        Me.chkValid.Text = "Valid"
        Me.chkValid.UseVisualStyleBackColor = False
        '
        'frmColumns
        '
        Me.frmColumns.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.frmColumns.Controls.Add(Me.chkAddCorrectionFields)
        Me.frmColumns.Controls.Add(Me.chkExportColumnHeaders)
        Me.frmColumns.Controls.Add(Me.chkAddStatus)
        Me.frmColumns.Controls.Add(Me.chkAddAddressComponents)
        Me.frmColumns.Controls.Add(Me.chkSurroundQuotes)
        Me.frmColumns.Controls.Add(Me.chkAddLeadingZeros)
        Me.frmColumns.Controls.Add(Me.chkIncludeOrigDB)
        Me.frmColumns.Controls.Add(Me.chkAddOriginalAddr)
        Me.frmColumns.Controls.Add(Me.chkExtraControl)
        Me.frmColumns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmColumns.Location = New System.Drawing.Point(0, 79)
        Me.frmColumns.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.frmColumns.Name = "frmColumns"
        Me.frmColumns.Padding = New System.Windows.Forms.Padding(0)
        Me.frmColumns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmColumns.Size = New System.Drawing.Size(272, 247)
        Me.frmColumns.TabIndex = 5
        Me.frmColumns.TabStop = False
        Me.frmColumns.Text = "Columns"
        '
        'chkAddCorrectionFields
        '
        Me.chkAddCorrectionFields.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAddCorrectionFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddCorrectionFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddCorrectionFields.Location = New System.Drawing.Point(9, 202)
        Me.chkAddCorrectionFields.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddCorrectionFields.Name = "chkAddCorrectionFields"
        Me.chkAddCorrectionFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddCorrectionFields.Size = New System.Drawing.Size(253, 21)
        Me.chkAddCorrectionFields.TabIndex = 33
        Me.chkAddCorrectionFields.Text = "Add Correction Fields"
        Me.chkAddCorrectionFields.UseVisualStyleBackColor = False
        '
        'chkExportColumnHeaders
        '
        Me.chkExportColumnHeaders.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkExportColumnHeaders.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExportColumnHeaders.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExportColumnHeaders.Location = New System.Drawing.Point(9, 222)
        Me.chkExportColumnHeaders.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExportColumnHeaders.Name = "chkExportColumnHeaders"
        Me.chkExportColumnHeaders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExportColumnHeaders.Size = New System.Drawing.Size(253, 21)
        Me.chkExportColumnHeaders.TabIndex = 32
        Me.chkExportColumnHeaders.Text = "Export Column Headers"
        Me.chkExportColumnHeaders.UseVisualStyleBackColor = False
        '
        'chkAddStatus
        '
        Me.chkAddStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAddStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddStatus.Location = New System.Drawing.Point(9, 182)
        Me.chkAddStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddStatus.Name = "chkAddStatus"
        Me.chkAddStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddStatus.Size = New System.Drawing.Size(253, 21)
        Me.chkAddStatus.TabIndex = 31
        Me.chkAddStatus.Text = "Add Status and Comments"
        Me.chkAddStatus.UseVisualStyleBackColor = False
        '
        'chkAddAddressComponents
        '
        Me.chkAddAddressComponents.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAddAddressComponents.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddAddressComponents.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddAddressComponents.Location = New System.Drawing.Point(9, 162)
        Me.chkAddAddressComponents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddAddressComponents.Name = "chkAddAddressComponents"
        Me.chkAddAddressComponents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddAddressComponents.Size = New System.Drawing.Size(234, 21)
        Me.chkAddAddressComponents.TabIndex = 30
        Me.chkAddAddressComponents.Text = "Add Address Components"
        Me.chkAddAddressComponents.UseVisualStyleBackColor = False
        '
        'chkSurroundQuotes
        '
        Me.chkSurroundQuotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkSurroundQuotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSurroundQuotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSurroundQuotes.Location = New System.Drawing.Point(9, 143)
        Me.chkSurroundQuotes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSurroundQuotes.Name = "chkSurroundQuotes"
        Me.chkSurroundQuotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSurroundQuotes.Size = New System.Drawing.Size(253, 21)
        Me.chkSurroundQuotes.TabIndex = 27
        Me.chkSurroundQuotes.Text = "Surround with Quotes"
        Me.chkSurroundQuotes.UseVisualStyleBackColor = False
        '
        'chkAddLeadingZeros
        '
        Me.chkAddLeadingZeros.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAddLeadingZeros.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddLeadingZeros.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddLeadingZeros.Location = New System.Drawing.Point(9, 108)
        Me.chkAddLeadingZeros.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddLeadingZeros.Name = "chkAddLeadingZeros"
        Me.chkAddLeadingZeros.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddLeadingZeros.Size = New System.Drawing.Size(244, 31)
        Me.chkAddLeadingZeros.TabIndex = 14
        Me.chkAddLeadingZeros.Text = "Add leading zeros to ListOrder"
        Me.chkAddLeadingZeros.UseVisualStyleBackColor = False
        '
        'chkIncludeOrigDB
        '
        Me.chkIncludeOrigDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkIncludeOrigDB.Checked = True
        Me.chkIncludeOrigDB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeOrigDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeOrigDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncludeOrigDB.Location = New System.Drawing.Point(9, 69)
        Me.chkIncludeOrigDB.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIncludeOrigDB.Name = "chkIncludeOrigDB"
        Me.chkIncludeOrigDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeOrigDB.Size = New System.Drawing.Size(253, 37)
        Me.chkIncludeOrigDB.TabIndex = 13
        Me.chkIncludeOrigDB.Text = "Include all fields from the original Database"
        Me.chkIncludeOrigDB.UseVisualStyleBackColor = False
        '
        'chkAddOriginalAddr
        '
        Me.chkAddOriginalAddr.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkAddOriginalAddr.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAddOriginalAddr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAddOriginalAddr.Location = New System.Drawing.Point(9, 49)
        Me.chkAddOriginalAddr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAddOriginalAddr.Name = "chkAddOriginalAddr"
        Me.chkAddOriginalAddr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAddOriginalAddr.Size = New System.Drawing.Size(253, 21)
        Me.chkAddOriginalAddr.TabIndex = 12
        Me.chkAddOriginalAddr.Text = "Add Original Address Field"
        Me.chkAddOriginalAddr.UseVisualStyleBackColor = False
        '
        'chkExtraControl
        '
        Me.chkExtraControl.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.chkExtraControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExtraControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExtraControl.Location = New System.Drawing.Point(9, 20)
        Me.chkExtraControl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExtraControl.Name = "chkExtraControl"
        Me.chkExtraControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExtraControl.Size = New System.Drawing.Size(253, 21)
        Me.chkExtraControl.TabIndex = 11
        Me.chkExtraControl.Text = "Extra Control Fields"
        Me.chkExtraControl.UseVisualStyleBackColor = False
        '
        'Dbtype
        '
        Me.Dbtype.BackColor = System.Drawing.SystemColors.Window
        Me.Dbtype.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dbtype.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dbtype.Location = New System.Drawing.Point(140, 39)
        Me.Dbtype.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Dbtype.Name = "Dbtype"
        Me.Dbtype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Dbtype.Size = New System.Drawing.Size(150, 24)
        Me.Dbtype.TabIndex = 4
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.ForeColor = System.Drawing.Color.White
        Me.cmdBrowse.Location = New System.Drawing.Point(299, 6)
        Me.cmdBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowse.Size = New System.Drawing.Size(85, 31)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'txtFilename
        '
        Me.txtFilename.AcceptsReturn = True
        Me.txtFilename.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilename.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFilename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilename.Location = New System.Drawing.Point(140, 10)
        Me.txtFilename.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFilename.MaxLength = 0
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFilename.Size = New System.Drawing.Size(150, 23)
        Me.txtFilename.TabIndex = 1
        '
        'lblDelimeter
        '
        Me.lblDelimeter.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblDelimeter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelimeter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDelimeter.Location = New System.Drawing.Point(296, 41)
        Me.lblDelimeter.Name = "lblDelimeter"
        Me.lblDelimeter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelimeter.Size = New System.Drawing.Size(66, 21)
        Me.lblDelimeter.TabIndex = 28
        Me.lblDelimeter.Text = "Delimiter"
        Me.lblDelimeter.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(0, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(132, 21)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "File Type:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(132, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Filename:"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Location = New System.Drawing.Point(0, 340)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(686, 44)
        Me.Panel1.TabIndex = 31
        '
        'FormExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(686, 384)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDelimeter)
        Me.Controls.Add(Me.cmdFindTemplate)
        Me.Controls.Add(Me.txtTemplate)
        Me.Controls.Add(Me.frmOrder)
        Me.Controls.Add(Me.frmRecords)
        Me.Controls.Add(Me.frmColumns)
        Me.Controls.Add(Me.Dbtype)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.lblDelimeter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormExport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job Wizard - Export"
        Me.frmOrder.ResumeLayout(False)
        Me.frmRecords.ResumeLayout(False)
        Me.frmColumns.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
