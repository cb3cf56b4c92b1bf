<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPCTPrint2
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
    Public WithEvents txtBackgroundImage As System.Windows.Forms.TextBox
    Public WithEvents cmdBrowseBackground As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmbSize As System.Windows.Forms.ComboBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents txtYLocation As System.Windows.Forms.TextBox
    Public WithEvents txtXLocation As System.Windows.Forms.TextBox
    Public WithEvents cmdBrowseInput As System.Windows.Forms.Button
    Public WithEvents txtPCTFile As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
#End Region
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPCTPrint2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtBackgroundImage = New System.Windows.Forms.TextBox()
        Me.cmdBrowseBackground = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmbSize = New System.Windows.Forms.ComboBox()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.txtYLocation = New System.Windows.Forms.TextBox()
        Me.txtXLocation = New System.Windows.Forms.TextBox()
        Me.cmdBrowseInput = New System.Windows.Forms.Button()
        Me.txtPCTFile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtBackgroundImage
        '
        Me.txtBackgroundImage.AcceptsReturn = True
        Me.txtBackgroundImage.BackColor = System.Drawing.SystemColors.Window
        Me.txtBackgroundImage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBackgroundImage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBackgroundImage.Location = New System.Drawing.Point(9, 266)
        Me.txtBackgroundImage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBackgroundImage.MaxLength = 0
        Me.txtBackgroundImage.Name = "txtBackgroundImage"
        Me.txtBackgroundImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBackgroundImage.Size = New System.Drawing.Size(467, 22)
        Me.txtBackgroundImage.TabIndex = 15
        '
        'cmdBrowseBackground
        '
        Me.cmdBrowseBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdBrowseBackground.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowseBackground.ForeColor = System.Drawing.Color.White
        Me.cmdBrowseBackground.Location = New System.Drawing.Point(495, 261)
        Me.cmdBrowseBackground.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdBrowseBackground.Name = "cmdBrowseBackground"
        Me.cmdBrowseBackground.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowseBackground.Size = New System.Drawing.Size(76, 26)
        Me.cmdBrowseBackground.TabIndex = 14
        Me.cmdBrowseBackground.Text = "Browse"
        Me.cmdBrowseBackground.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(495, 305)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(76, 31)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmbSize
        '
        Me.cmbSize.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSize.Items.AddRange(New Object() {".525", ".550", ".575", ".600", ".625"})
        Me.cmbSize.Location = New System.Drawing.Point(19, 118)
        Me.cmbSize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbSize.Name = "cmbSize"
        Me.cmbSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSize.Size = New System.Drawing.Size(94, 24)
        Me.cmbSize.TabIndex = 10
        Me.cmbSize.Text = ".575"
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.Color.White
        Me.cmdPrint.Location = New System.Drawing.Point(187, 305)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(188, 31)
        Me.cmdPrint.TabIndex = 7
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'txtYLocation
        '
        Me.txtYLocation.AcceptsReturn = True
        Me.txtYLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtYLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYLocation.Location = New System.Drawing.Point(373, 197)
        Me.txtYLocation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtYLocation.MaxLength = 0
        Me.txtYLocation.Name = "txtYLocation"
        Me.txtYLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYLocation.Size = New System.Drawing.Size(56, 22)
        Me.txtYLocation.TabIndex = 4
        Me.txtYLocation.Text = "25"
        '
        'txtXLocation
        '
        Me.txtXLocation.AcceptsReturn = True
        Me.txtXLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtXLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtXLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtXLocation.Location = New System.Drawing.Point(93, 197)
        Me.txtXLocation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtXLocation.MaxLength = 0
        Me.txtXLocation.Name = "txtXLocation"
        Me.txtXLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtXLocation.Size = New System.Drawing.Size(47, 22)
        Me.txtXLocation.TabIndex = 3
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
        Me.cmdBrowseInput.Size = New System.Drawing.Size(76, 25)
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
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 236)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(561, 21)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Optional: Background image"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(439, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(29, 21)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "mm"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(149, 197)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(29, 21)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "mm"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(9, 158)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(552, 21)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Step 3: Specify barcode location"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(9, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(552, 21)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Step 2: Specify barcode size"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(289, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(76, 21)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Top Indent"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(9, 197)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(66, 21)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Left Indent"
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
        'FormPCTPrint2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(587, 345)
        Me.Controls.Add(Me.txtBackgroundImage)
        Me.Controls.Add(Me.cmdBrowseBackground)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmbSize)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.txtYLocation)
        Me.Controls.Add(Me.txtXLocation)
        Me.Controls.Add(Me.cmdBrowseInput)
        Me.Controls.Add(Me.txtPCTFile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 27)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormPCTPrint2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Postal Code Targeting Print"
        Me.ResumeLayout(False)

    End Sub
End Class
