<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FormFixedLength2
    Inherits System.Windows.Forms.Form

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
    Public WithEvents txtFieldName As System.Windows.Forms.TextBox
    Public WithEvents cmdFixedLengthByLength As System.Windows.Forms.Button
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents cmdCreate As System.Windows.Forms.Button
    Public WithEvents txtCreate As System.Windows.Forms.TextBox
    Public WithEvents txtLength As System.Windows.Forms.TextBox
    Public WithEvents txtEnd As System.Windows.Forms.TextBox
    Public WithEvents txtData As System.Windows.Forms.RichTextBox
    Public WithEvents dbGridFieldList As System.Windows.Forms.DataGridView
    Public WithEvents cmdSaveTemplate As System.Windows.Forms.Button
    Public WithEvents cmdLoadTemplate As System.Windows.Forms.Button
    Public WithEvents txtSeparatorValue As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdNewFile As System.Windows.Forms.Button
    Public WithEvents dataGrid As System.Windows.Forms.DataGridView
    Public WithEvents cmdSelectFile As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblInput As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblField As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFixedLength2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtFieldName = New System.Windows.Forms.TextBox()
        Me.cmdFixedLengthByLength = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdCreate = New System.Windows.Forms.Button()
        Me.txtCreate = New System.Windows.Forms.TextBox()
        Me.txtLength = New System.Windows.Forms.TextBox()
        Me.txtEnd = New System.Windows.Forms.TextBox()
        Me.txtData = New System.Windows.Forms.RichTextBox()
        Me.dbGridFieldList = New System.Windows.Forms.DataGridView()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdSaveTemplate = New System.Windows.Forms.Button()
        Me.cmdLoadTemplate = New System.Windows.Forms.Button()
        Me.txtSeparatorValue = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNewFile = New System.Windows.Forms.Button()
        Me.dataGrid = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdSelectFile = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblField = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dbGridFieldList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFieldName
        '
        Me.txtFieldName.AcceptsReturn = True
        Me.txtFieldName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFieldName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFieldName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFieldName.Location = New System.Drawing.Point(726, 322)
        Me.txtFieldName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFieldName.MaxLength = 0
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFieldName.Size = New System.Drawing.Size(94, 23)
        Me.txtFieldName.TabIndex = 26
        '
        'cmdFixedLengthByLength
        '
        Me.cmdFixedLengthByLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdFixedLengthByLength.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFixedLengthByLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFixedLengthByLength.ForeColor = System.Drawing.Color.White
        Me.cmdFixedLengthByLength.Location = New System.Drawing.Point(15, 619)
        Me.cmdFixedLengthByLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdFixedLengthByLength.Name = "cmdFixedLengthByLength"
        Me.cmdFixedLengthByLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFixedLengthByLength.Size = New System.Drawing.Size(149, 43)
        Me.cmdFixedLengthByLength.TabIndex = 25
        Me.cmdFixedLengthByLength.Text = "Enter Fields By Length"
        Me.cmdFixedLengthByLength.UseVisualStyleBackColor = False
        '
        'cmdRemove
        '
        Me.cmdRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemove.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemove.ForeColor = System.Drawing.Color.White
        Me.cmdRemove.Location = New System.Drawing.Point(692, 567)
        Me.cmdRemove.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemove.Size = New System.Drawing.Size(94, 31)
        Me.cmdRemove.TabIndex = 16
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.UseVisualStyleBackColor = False
        '
        'cmdCreate
        '
        Me.cmdCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCreate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCreate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreate.Enabled = False
        Me.cmdCreate.ForeColor = System.Drawing.Color.White
        Me.cmdCreate.Location = New System.Drawing.Point(733, 480)
        Me.cmdCreate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCreate.Name = "cmdCreate"
        Me.cmdCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreate.Size = New System.Drawing.Size(92, 31)
        Me.cmdCreate.TabIndex = 12
        Me.cmdCreate.Text = "Create"
        Me.cmdCreate.UseVisualStyleBackColor = False
        '
        'txtCreate
        '
        Me.txtCreate.AcceptsReturn = True
        Me.txtCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCreate.BackColor = System.Drawing.SystemColors.Window
        Me.txtCreate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCreate.Enabled = False
        Me.txtCreate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCreate.Location = New System.Drawing.Point(661, 485)
        Me.txtCreate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCreate.MaxLength = 0
        Me.txtCreate.Name = "txtCreate"
        Me.txtCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCreate.Size = New System.Drawing.Size(63, 23)
        Me.txtCreate.TabIndex = 11
        '
        'txtLength
        '
        Me.txtLength.AcceptsReturn = True
        Me.txtLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLength.Enabled = False
        Me.txtLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLength.Location = New System.Drawing.Point(726, 411)
        Me.txtLength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLength.MaxLength = 0
        Me.txtLength.Name = "txtLength"
        Me.txtLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLength.Size = New System.Drawing.Size(94, 23)
        Me.txtLength.TabIndex = 9
        '
        'txtEnd
        '
        Me.txtEnd.AcceptsReturn = True
        Me.txtEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEnd.BackColor = System.Drawing.SystemColors.Window
        Me.txtEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEnd.Enabled = False
        Me.txtEnd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEnd.Location = New System.Drawing.Point(726, 382)
        Me.txtEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEnd.MaxLength = 0
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEnd.Size = New System.Drawing.Size(94, 23)
        Me.txtEnd.TabIndex = 7
        '
        'txtData
        '
        Me.txtData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtData.BackColor = System.Drawing.Color.White
        Me.txtData.Location = New System.Drawing.Point(3, 52)
        Me.txtData.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtData.Name = "txtData"
        Me.txtData.ReadOnly = True
        Me.txtData.Size = New System.Drawing.Size(879, 239)
        Me.txtData.TabIndex = 1
        Me.txtData.TabStop = False
        Me.txtData.Text = "Preview"
        Me.txtData.WordWrap = False
        '
        'dbGridFieldList
        '
        Me.dbGridFieldList.AllowUserToAddRows = False
        Me.dbGridFieldList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dbGridFieldList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column1, Me.Column2, Me.Column3})
        Me.dbGridFieldList.Location = New System.Drawing.Point(14, 304)
        Me.dbGridFieldList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dbGridFieldList.MultiSelect = False
        Me.dbGridFieldList.Name = "dbGridFieldList"
        Me.dbGridFieldList.ReadOnly = True
        Me.dbGridFieldList.RowHeadersVisible = False
        Me.dbGridFieldList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dbGridFieldList.Size = New System.Drawing.Size(622, 305)
        Me.dbGridFieldList.TabIndex = 2
        '
        'Column4
        '
        Me.Column4.HeaderText = "Field"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column1
        '
        Me.Column1.HeaderText = "Start"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "End"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Length"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'cmdSaveTemplate
        '
        Me.cmdSaveTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSaveTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveTemplate.Enabled = False
        Me.cmdSaveTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdSaveTemplate.Location = New System.Drawing.Point(323, 619)
        Me.cmdSaveTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
        Me.cmdSaveTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveTemplate.Size = New System.Drawing.Size(145, 43)
        Me.cmdSaveTemplate.TabIndex = 15
        Me.cmdSaveTemplate.Text = "Sa&ve Template"
        Me.cmdSaveTemplate.UseVisualStyleBackColor = False
        '
        'cmdLoadTemplate
        '
        Me.cmdLoadTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdLoadTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLoadTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoadTemplate.Enabled = False
        Me.cmdLoadTemplate.ForeColor = System.Drawing.Color.White
        Me.cmdLoadTemplate.Location = New System.Drawing.Point(171, 619)
        Me.cmdLoadTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdLoadTemplate.Name = "cmdLoadTemplate"
        Me.cmdLoadTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLoadTemplate.Size = New System.Drawing.Size(145, 43)
        Me.cmdLoadTemplate.TabIndex = 14
        Me.cmdLoadTemplate.Text = "&Load Template"
        Me.cmdLoadTemplate.UseVisualStyleBackColor = False
        '
        'txtSeparatorValue
        '
        Me.txtSeparatorValue.AcceptsReturn = True
        Me.txtSeparatorValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSeparatorValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtSeparatorValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSeparatorValue.Enabled = False
        Me.txtSeparatorValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSeparatorValue.Location = New System.Drawing.Point(726, 352)
        Me.txtSeparatorValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSeparatorValue.MaxLength = 0
        Me.txtSeparatorValue.Name = "txtSeparatorValue"
        Me.txtSeparatorValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSeparatorValue.Size = New System.Drawing.Size(94, 23)
        Me.txtSeparatorValue.TabIndex = 5
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(734, 631)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(141, 31)
        Me.cmdCancel.TabIndex = 18
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdNewFile
        '
        Me.cmdNewFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNewFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNewFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewFile.Enabled = False
        Me.cmdNewFile.ForeColor = System.Drawing.Color.White
        Me.cmdNewFile.Location = New System.Drawing.Point(587, 631)
        Me.cmdNewFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdNewFile.Name = "cmdNewFile"
        Me.cmdNewFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewFile.Size = New System.Drawing.Size(141, 31)
        Me.cmdNewFile.TabIndex = 17
        Me.cmdNewFile.Text = "Create &Job"
        Me.cmdNewFile.UseVisualStyleBackColor = False
        '
        'dataGrid
        '
        Me.dataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5})
        Me.dataGrid.Location = New System.Drawing.Point(278, 750)
        Me.dataGrid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dataGrid.Name = "dataGrid"
        Me.dataGrid.Size = New System.Drawing.Size(47, 58)
        Me.dataGrid.TabIndex = 21
        Me.dataGrid.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        '
        'cmdSelectFile
        '
        Me.cmdSelectFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectFile.Location = New System.Drawing.Point(54, 750)
        Me.cmdSelectFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdSelectFile.Name = "cmdSelectFile"
        Me.cmdSelectFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectFile.Size = New System.Drawing.Size(141, 31)
        Me.cmdSelectFile.TabIndex = 19
        Me.cmdSelectFile.Text = "&Select File"
        Me.cmdSelectFile.UseVisualStyleBackColor = False
        Me.cmdSelectFile.Visible = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(12, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(574, 34)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Click on the top row to create a new field, click to the right of the line to re" &
    "move."
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(659, 529)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(166, 34)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Remove current field"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInput
        '
        Me.lblInput.BackColor = System.Drawing.SystemColors.Control
        Me.lblInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInput.Location = New System.Drawing.Point(203, 750)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInput.Size = New System.Drawing.Size(57, 31)
        Me.lblInput.TabIndex = 20
        Me.lblInput.Visible = False
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(661, 460)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(153, 21)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Create new field at:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(608, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Instructions: iAddress has auto-detected the following fields."
        '
        'lblField
        '
        Me.lblField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblField.BackColor = System.Drawing.Color.White
        Me.lblField.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblField.Location = New System.Drawing.Point(660, 322)
        Me.lblField.Name = "lblField"
        Me.lblField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblField.Size = New System.Drawing.Size(57, 21)
        Me.lblField.TabIndex = 3
        Me.lblField.Text = "Field:"
        Me.lblField.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(660, 411)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(57, 21)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Length:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(660, 382)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 21)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Ends:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(660, 352)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(57, 21)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Starts:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(334, 750)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(76, 21)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Start Values"
        Me.Label1.Visible = False
        '
        'FormFixedLength2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(888, 666)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.txtFieldName)
        Me.Controls.Add(Me.cmdFixedLengthByLength)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdCreate)
        Me.Controls.Add(Me.txtCreate)
        Me.Controls.Add(Me.txtLength)
        Me.Controls.Add(Me.txtEnd)
        Me.Controls.Add(Me.dbGridFieldList)
        Me.Controls.Add(Me.cmdSaveTemplate)
        Me.Controls.Add(Me.cmdLoadTemplate)
        Me.Controls.Add(Me.txtSeparatorValue)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNewFile)
        Me.Controls.Add(Me.dataGrid)
        Me.Controls.Add(Me.cmdSelectFile)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblInput)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblField)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
        Me.Name = "FormFixedLength2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create Fixed Length Job"
        CType(Me.dbGridFieldList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
