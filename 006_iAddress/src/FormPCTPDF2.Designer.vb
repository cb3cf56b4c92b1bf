<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPCTPDF2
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
    Public WithEvents cmdPreview As System.Windows.Forms.Button
    Public WithEvents txtBackgroundTemplate As System.Windows.Forms.TextBox
    Public WithEvents cmdBrowseBackground As System.Windows.Forms.Button
    Public WithEvents cmbOrientation As System.Windows.Forms.ComboBox
    Public WithEvents cmbPageSize As System.Windows.Forms.ComboBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents chkOpenPDF As System.Windows.Forms.CheckBox
    Public WithEvents cmbSize As System.Windows.Forms.ComboBox
    Public WithEvents cmdCreatePDF As System.Windows.Forms.Button
    Public WithEvents cmdBrowseOutput As System.Windows.Forms.Button
    Public WithEvents txtYLocation As System.Windows.Forms.TextBox
    Public WithEvents txtXLocation As System.Windows.Forms.TextBox
    Public WithEvents cmdBrowseInput As System.Windows.Forms.Button
    Public WithEvents txtPCTFile As System.Windows.Forms.TextBox
    Public WithEvents txtPDFOutputFile As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPCTPDF2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPreview = New System.Windows.Forms.Button()
        Me.txtBackgroundTemplate = New System.Windows.Forms.TextBox()
        Me.cmdBrowseBackground = New System.Windows.Forms.Button()
        Me.cmbOrientation = New System.Windows.Forms.ComboBox()
        Me.cmbPageSize = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.chkOpenPDF = New System.Windows.Forms.CheckBox()
        Me.cmbSize = New System.Windows.Forms.ComboBox()
        Me.cmdCreatePDF = New System.Windows.Forms.Button()
        Me.cmdBrowseOutput = New System.Windows.Forms.Button()
        Me.txtYLocation = New System.Windows.Forms.TextBox()
        Me.txtXLocation = New System.Windows.Forms.TextBox()
        Me.cmdBrowseInput = New System.Windows.Forms.Button()
        Me.txtPCTFile = New System.Windows.Forms.TextBox()
        Me.txtPDFOutputFile = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdPreview
        '
        Me.cmdPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPreview.ForeColor = System.Drawing.Color.White
        Me.cmdPreview.Location = New System.Drawing.Point(215, 433)
        Me.cmdPreview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPreview.Size = New System.Drawing.Size(113, 31)
        Me.cmdPreview.TabIndex = 26
        Me.cmdPreview.Text = "Preview"
        Me.cmdPreview.UseVisualStyleBackColor = False
        '
        'txtBackgroundTemplate
        '
        Me.txtBackgroundTemplate.AcceptsReturn = True
        Me.txtBackgroundTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.txtBackgroundTemplate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBackgroundTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBackgroundTemplate.Location = New System.Drawing.Point(9, 394)
        Me.txtBackgroundTemplate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBackgroundTemplate.MaxLength = 0
        Me.txtBackgroundTemplate.Name = "txtBackgroundTemplate"
        Me.txtBackgroundTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBackgroundTemplate.Size = New System.Drawing.Size(467, 22)
        Me.txtBackgroundTemplate.TabIndex = 24
        '
        'cmdBrowseBackground
        '
        Me.cmdBrowseBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowseBackground.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseBackground.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseBackground.Location = New System.Drawing.Point(495, 389)
        Me.cmdBrowseBackground.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowseBackground.Name = "cmdBrowseBackground"
        Me.cmdBrowseBackground.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseBackground.Size = New System.Drawing.Size(76, 26)
        Me.cmdBrowseBackground.TabIndex = 23
        Me.cmdBrowseBackground.Text = "Browse"
        Me.cmdBrowseBackground.UseVisualStyleBackColor = False
        '
        'cmbOrientation
        '
        Me.cmbOrientation.BackColor = System.Drawing.SystemColors.Window
        Me.cmbOrientation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrientation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbOrientation.Items.AddRange(New Object() {"PORTRAIT", "LANDSCAPE"})
        Me.cmbOrientation.Location = New System.Drawing.Point(345, 177)
        Me.cmbOrientation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbOrientation.Name = "cmbOrientation"
        Me.cmbOrientation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbOrientation.Size = New System.Drawing.Size(178, 24)
        Me.cmbOrientation.TabIndex = 20
        '
        'cmbPageSize
        '
        Me.cmbPageSize.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPageSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPageSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPageSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPageSize.Items.AddRange(New Object() {"LETTER", "LEGAL"})
        Me.cmbPageSize.Location = New System.Drawing.Point(75, 177)
        Me.cmbPageSize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPageSize.Name = "cmbPageSize"
        Me.cmbPageSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPageSize.Size = New System.Drawing.Size(122, 24)
        Me.cmbPageSize.TabIndex = 19
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(485, 433)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'chkOpenPDF
        '
        Me.chkOpenPDF.BackColor = System.Drawing.Color.White
        Me.chkOpenPDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOpenPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOpenPDF.Location = New System.Drawing.Point(19, 433)
        Me.chkOpenPDF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOpenPDF.Name = "chkOpenPDF"
        Me.chkOpenPDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOpenPDF.Size = New System.Drawing.Size(104, 21)
        Me.chkOpenPDF.TabIndex = 16
        Me.chkOpenPDF.Text = "Open PDF"
        Me.chkOpenPDF.UseVisualStyleBackColor = False
        '
        'cmbSize
        '
        Me.cmbSize.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSize.Items.AddRange(New Object() {".525", ".550", ".575", ".600", ".625"})
        Me.cmbSize.Location = New System.Drawing.Point(19, 246)
        Me.cmbSize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbSize.Name = "cmbSize"
        Me.cmbSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSize.Size = New System.Drawing.Size(140, 24)
        Me.cmbSize.TabIndex = 6
        Me.cmbSize.Text = ".575"
        '
        'cmdCreatePDF
        '
        Me.cmdCreatePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCreatePDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreatePDF.ForeColor = System.Drawing.Color.White
        Me.cmdCreatePDF.Location = New System.Drawing.Point(345, 433)
        Me.cmdCreatePDF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCreatePDF.Name = "cmdCreatePDF"
        Me.cmdCreatePDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreatePDF.Size = New System.Drawing.Size(122, 31)
        Me.cmdCreatePDF.TabIndex = 9
        Me.cmdCreatePDF.Text = "Create PDF"
        Me.cmdCreatePDF.UseVisualStyleBackColor = False
        '
        'cmdBrowseOutput
        '
        Me.cmdBrowseOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowseOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseOutput.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseOutput.Location = New System.Drawing.Point(495, 104)
        Me.cmdBrowseOutput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowseOutput.Name = "cmdBrowseOutput"
        Me.cmdBrowseOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseOutput.Size = New System.Drawing.Size(76, 25)
        Me.cmdBrowseOutput.TabIndex = 5
        Me.cmdBrowseOutput.Text = "Browse"
        Me.cmdBrowseOutput.UseVisualStyleBackColor = False
        '
        'txtYLocation
        '
        Me.txtYLocation.AcceptsReturn = True
        Me.txtYLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtYLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYLocation.Location = New System.Drawing.Point(373, 325)
        Me.txtYLocation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtYLocation.MaxLength = 0
        Me.txtYLocation.Name = "txtYLocation"
        Me.txtYLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYLocation.Size = New System.Drawing.Size(56, 22)
        Me.txtYLocation.TabIndex = 8
        Me.txtYLocation.Text = "25"
        '
        'txtXLocation
        '
        Me.txtXLocation.AcceptsReturn = True
        Me.txtXLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtXLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtXLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtXLocation.Location = New System.Drawing.Point(93, 325)
        Me.txtXLocation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtXLocation.MaxLength = 0
        Me.txtXLocation.Name = "txtXLocation"
        Me.txtXLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtXLocation.Size = New System.Drawing.Size(47, 22)
        Me.txtXLocation.TabIndex = 7
        Me.txtXLocation.Text = "25"
        '
        'cmdBrowseInput
        '
        Me.cmdBrowseInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowseInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseInput.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseInput.Location = New System.Drawing.Point(495, 35)
        Me.cmdBrowseInput.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowseInput.Name = "cmdBrowseInput"
        Me.cmdBrowseInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseInput.Size = New System.Drawing.Size(76, 26)
        Me.cmdBrowseInput.TabIndex = 2
        Me.cmdBrowseInput.Text = "Browse"
        Me.cmdBrowseInput.UseVisualStyleBackColor = False
        '
        'txtPCTFile
        '
        Me.txtPCTFile.AcceptsReturn = True
        Me.txtPCTFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtPCTFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPCTFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPCTFile.Location = New System.Drawing.Point(9, 39)
        Me.txtPCTFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPCTFile.MaxLength = 0
        Me.txtPCTFile.Name = "txtPCTFile"
        Me.txtPCTFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPCTFile.Size = New System.Drawing.Size(467, 22)
        Me.txtPCTFile.TabIndex = 1
        '
        'txtPDFOutputFile
        '
        Me.txtPDFOutputFile.AcceptsReturn = True
        Me.txtPDFOutputFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtPDFOutputFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPDFOutputFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPDFOutputFile.Location = New System.Drawing.Point(9, 108)
        Me.txtPDFOutputFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPDFOutputFile.MaxLength = 0
        Me.txtPDFOutputFile.Name = "txtPDFOutputFile"
        Me.txtPDFOutputFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPDFOutputFile.Size = New System.Drawing.Size(467, 22)
        Me.txtPDFOutputFile.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(9, 364)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(561, 21)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Optional: Background template."
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(243, 177)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(85, 21)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Orientation"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(9, 177)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(38, 21)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Size"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(9, 148)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(561, 21)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Step 3: Specify page size"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(439, 325)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(29, 21)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "mm"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(149, 325)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(29, 21)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "mm"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(9, 286)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(552, 21)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Step 5: Specify barcode location"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(9, 217)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(552, 21)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Step 4: Specify barcode size"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(289, 325)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(76, 21)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Top Indent"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(9, 325)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(66, 21)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Left Indent"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(561, 21)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Step 2: Specify PDF output file"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(561, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Step 1: Specify PCT input file"
        '
        'FormPCTPDF2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(582, 468)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.txtBackgroundTemplate)
        Me.Controls.Add(Me.cmdBrowseBackground)
        Me.Controls.Add(Me.cmbOrientation)
        Me.Controls.Add(Me.cmbPageSize)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.chkOpenPDF)
        Me.Controls.Add(Me.cmbSize)
        Me.Controls.Add(Me.cmdCreatePDF)
        Me.Controls.Add(Me.cmdBrowseOutput)
        Me.Controls.Add(Me.txtYLocation)
        Me.Controls.Add(Me.txtXLocation)
        Me.Controls.Add(Me.cmdBrowseInput)
        Me.Controls.Add(Me.txtPCTFile)
        Me.Controls.Add(Me.txtPDFOutputFile)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 27)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormPCTPDF2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Create PCT PDF File"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
