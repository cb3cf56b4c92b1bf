<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProformaMapLegend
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
	Public WithEvents cmdClosePayOnline As System.Windows.Forms.Button
	Public WithEvents cmdCloseEmailLegend As System.Windows.Forms.Button
	Public WithEvents cmdCloseWebLegend As System.Windows.Forms.Button
	Public WithEvents cmdCloseNOCLegend As System.Windows.Forms.Button
	Public WithEvents _optProformaMap_5 As System.Windows.Forms.RadioButton
	Public WithEvents lblPayOnlineDesc As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblEmailLegendDesc As System.Windows.Forms.Label
	Public WithEvents lblWebLegendDesc As System.Windows.Forms.Label
	Public WithEvents lblNOCLegendDesc As System.Windows.Forms.Label
	Public WithEvents _optProformaMap_4 As System.Windows.Forms.RadioButton
	Public WithEvents _optProformaMap_3 As System.Windows.Forms.RadioButton
	Public WithEvents _optProformaMap_2 As System.Windows.Forms.RadioButton
	Public WithEvents _optProformaMap_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optProformaMap_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents optProformaMap As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
'NOTE: The following procedure is required by the Windows Form Designer
'It can be modified using the Windows Form Designer.
'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProformaMapLegend))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdClosePayOnline = New System.Windows.Forms.Button
        Me.cmdCloseEmailLegend = New System.Windows.Forms.Button
        Me.cmdCloseWebLegend = New System.Windows.Forms.Button
        Me.cmdCloseNOCLegend = New System.Windows.Forms.Button
        Me._optProformaMap_5 = New System.Windows.Forms.RadioButton
        Me.lblPayOnlineDesc = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblEmailLegendDesc = New System.Windows.Forms.Label
        Me.lblWebLegendDesc = New System.Windows.Forms.Label
        Me.lblNOCLegendDesc = New System.Windows.Forms.Label
        Me._optProformaMap_4 = New System.Windows.Forms.RadioButton
        Me._optProformaMap_3 = New System.Windows.Forms.RadioButton
        Me._optProformaMap_2 = New System.Windows.Forms.RadioButton
        Me._optProformaMap_1 = New System.Windows.Forms.RadioButton
        Me._optProformaMap_0 = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.optProformaMap = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Frame1.SuspendLayout()
        CType(Me.optProformaMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdClosePayOnline
        '
        Me.cmdClosePayOnline.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClosePayOnline.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClosePayOnline.ForeColor = System.Drawing.Color.White
        Me.cmdClosePayOnline.Location = New System.Drawing.Point(512, 280)
        Me.cmdClosePayOnline.Name = "cmdClosePayOnline"
        Me.cmdClosePayOnline.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClosePayOnline.Size = New System.Drawing.Size(121, 33)
        Me.cmdClosePayOnline.TabIndex = 31
        Me.cmdClosePayOnline.Text = "Close Legend"
        Me.cmdClosePayOnline.UseVisualStyleBackColor = False
        '
        'cmdCloseEmailLegend
        '
        Me.cmdCloseEmailLegend.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCloseEmailLegend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCloseEmailLegend.ForeColor = System.Drawing.Color.White
        Me.cmdCloseEmailLegend.Location = New System.Drawing.Point(512, 208)
        Me.cmdCloseEmailLegend.Name = "cmdCloseEmailLegend"
        Me.cmdCloseEmailLegend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseEmailLegend.Size = New System.Drawing.Size(121, 33)
        Me.cmdCloseEmailLegend.TabIndex = 30
        Me.cmdCloseEmailLegend.Text = "Close Legend"
        Me.cmdCloseEmailLegend.UseVisualStyleBackColor = False
        '
        'cmdCloseWebLegend
        '
        Me.cmdCloseWebLegend.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCloseWebLegend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCloseWebLegend.ForeColor = System.Drawing.Color.White
        Me.cmdCloseWebLegend.Location = New System.Drawing.Point(512, 136)
        Me.cmdCloseWebLegend.Name = "cmdCloseWebLegend"
        Me.cmdCloseWebLegend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseWebLegend.Size = New System.Drawing.Size(121, 33)
        Me.cmdCloseWebLegend.TabIndex = 29
        Me.cmdCloseWebLegend.Text = "Close Legend"
        Me.cmdCloseWebLegend.UseVisualStyleBackColor = False
        '
        'cmdCloseNOCLegend
        '
        Me.cmdCloseNOCLegend.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCloseNOCLegend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCloseNOCLegend.ForeColor = System.Drawing.Color.White
        Me.cmdCloseNOCLegend.Location = New System.Drawing.Point(512, 64)
        Me.cmdCloseNOCLegend.Name = "cmdCloseNOCLegend"
        Me.cmdCloseNOCLegend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseNOCLegend.Size = New System.Drawing.Size(121, 33)
        Me.cmdCloseNOCLegend.TabIndex = 27
        Me.cmdCloseNOCLegend.Text = "Close Legend"
        Me.cmdCloseNOCLegend.UseVisualStyleBackColor = False
        '
        '_optProformaMap_5
        '
        Me._optProformaMap_5.BackColor = System.Drawing.SystemColors.Control
        Me._optProformaMap_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optProformaMap_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optProformaMap_5.Location = New System.Drawing.Point(16, 288)
        Me._optProformaMap_5.Name = "_optProformaMap_5"
        Me._optProformaMap_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optProformaMap_5.Size = New System.Drawing.Size(153, 17)
        Me._optProformaMap_5.TabIndex = 33
        Me._optProformaMap_5.TabStop = True
        Me._optProformaMap_5.Text = "Pay Online Legend"
        Me._optProformaMap_5.UseVisualStyleBackColor = False
        '
        'lblPayOnlineDesc
        '
        Me.lblPayOnlineDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblPayOnlineDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPayOnlineDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPayOnlineDesc.Location = New System.Drawing.Point(8, 320)
        Me.lblPayOnlineDesc.Name = "lblPayOnlineDesc"
        Me.lblPayOnlineDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPayOnlineDesc.Size = New System.Drawing.Size(489, 105)
        Me.lblPayOnlineDesc.TabIndex = 32
        Me.lblPayOnlineDesc.Text = resources.GetString("lblPayOnlineDesc.Text")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 296)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(169, 17)
        Me.Label2.TabIndex = 34
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(169, 296)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(329, 17)
        Me.Label4.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(169, 312)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(329, 1)
        Me.Label3.TabIndex = 35
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 312)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(169, 1)
        Me.Label1.TabIndex = 36
        '
        'lblEmailLegendDesc
        '
        Me.lblEmailLegendDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblEmailLegendDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailLegendDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailLegendDesc.Location = New System.Drawing.Point(11, 240)
        Me.lblEmailLegendDesc.Name = "lblEmailLegendDesc"
        Me.lblEmailLegendDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailLegendDesc.Size = New System.Drawing.Size(489, 65)
        Me.lblEmailLegendDesc.TabIndex = 28
        Me.lblEmailLegendDesc.Text = resources.GetString("lblEmailLegendDesc.Text")
        '
        'lblWebLegendDesc
        '
        Me.lblWebLegendDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblWebLegendDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWebLegendDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWebLegendDesc.Location = New System.Drawing.Point(11, 160)
        Me.lblWebLegendDesc.Name = "lblWebLegendDesc"
        Me.lblWebLegendDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWebLegendDesc.Size = New System.Drawing.Size(490, 73)
        Me.lblWebLegendDesc.TabIndex = 26
        Me.lblWebLegendDesc.Text = resources.GetString("lblWebLegendDesc.Text")
        '
        'lblNOCLegendDesc
        '
        Me.lblNOCLegendDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblNOCLegendDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNOCLegendDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNOCLegendDesc.Location = New System.Drawing.Point(11, 88)
        Me.lblNOCLegendDesc.Name = "lblNOCLegendDesc"
        Me.lblNOCLegendDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNOCLegendDesc.Size = New System.Drawing.Size(489, 65)
        Me.lblNOCLegendDesc.TabIndex = 25
        Me.lblNOCLegendDesc.Text = resources.GetString("lblNOCLegendDesc.Text")
        '
        '_optProformaMap_4
        '
        Me._optProformaMap_4.BackColor = System.Drawing.SystemColors.Control
        Me._optProformaMap_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optProformaMap_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optProformaMap_4.Location = New System.Drawing.Point(16, 216)
        Me._optProformaMap_4.Name = "_optProformaMap_4"
        Me._optProformaMap_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optProformaMap_4.Size = New System.Drawing.Size(217, 17)
        Me._optProformaMap_4.TabIndex = 22
        Me._optProformaMap_4.TabStop = True
        Me._optProformaMap_4.Text = "E-mail"
        Me._optProformaMap_4.UseVisualStyleBackColor = False
        '
        '_optProformaMap_3
        '
        Me._optProformaMap_3.BackColor = System.Drawing.SystemColors.Control
        Me._optProformaMap_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optProformaMap_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optProformaMap_3.Location = New System.Drawing.Point(16, 144)
        Me._optProformaMap_3.Name = "_optProformaMap_3"
        Me._optProformaMap_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optProformaMap_3.Size = New System.Drawing.Size(217, 17)
        Me._optProformaMap_3.TabIndex = 23
        Me._optProformaMap_3.TabStop = True
        Me._optProformaMap_3.Text = "Web"
        Me._optProformaMap_3.UseVisualStyleBackColor = False
        '
        '_optProformaMap_2
        '
        Me._optProformaMap_2.BackColor = System.Drawing.SystemColors.Control
        Me._optProformaMap_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optProformaMap_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optProformaMap_2.Location = New System.Drawing.Point(16, 72)
        Me._optProformaMap_2.Name = "_optProformaMap_2"
        Me._optProformaMap_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optProformaMap_2.Size = New System.Drawing.Size(217, 17)
        Me._optProformaMap_2.TabIndex = 24
        Me._optProformaMap_2.TabStop = True
        Me._optProformaMap_2.Text = "NOC"
        Me._optProformaMap_2.UseVisualStyleBackColor = False
        '
        '_optProformaMap_1
        '
        Me._optProformaMap_1.BackColor = System.Drawing.SystemColors.Control
        Me._optProformaMap_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optProformaMap_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optProformaMap_1.Location = New System.Drawing.Point(16, 40)
        Me._optProformaMap_1.Name = "_optProformaMap_1"
        Me._optProformaMap_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optProformaMap_1.Size = New System.Drawing.Size(217, 17)
        Me._optProformaMap_1.TabIndex = 16
        Me._optProformaMap_1.TabStop = True
        Me._optProformaMap_1.Text = "Disabled"
        Me._optProformaMap_1.UseVisualStyleBackColor = False
        '
        '_optProformaMap_0
        '
        Me._optProformaMap_0.BackColor = System.Drawing.SystemColors.Control
        Me._optProformaMap_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optProformaMap_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optProformaMap_0.Location = New System.Drawing.Point(16, 16)
        Me._optProformaMap_0.Name = "_optProformaMap_0"
        Me._optProformaMap_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optProformaMap_0.Size = New System.Drawing.Size(217, 17)
        Me._optProformaMap_0.TabIndex = 11
        Me._optProformaMap_0.TabStop = True
        Me._optProformaMap_0.Text = "Enabled"
        Me._optProformaMap_0.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cmdClosePayOnline)
        Me.Frame1.Controls.Add(Me.cmdCloseEmailLegend)
        Me.Frame1.Controls.Add(Me.cmdCloseWebLegend)
        Me.Frame1.Controls.Add(Me.cmdCloseNOCLegend)
        Me.Frame1.Controls.Add(Me._optProformaMap_5)
        Me.Frame1.Controls.Add(Me.lblPayOnlineDesc)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.lblEmailLegendDesc)
        Me.Frame1.Controls.Add(Me.lblWebLegendDesc)
        Me.Frame1.Controls.Add(Me.lblNOCLegendDesc)
        Me.Frame1.Controls.Add(Me._optProformaMap_4)
        Me.Frame1.Controls.Add(Me._optProformaMap_3)
        Me.Frame1.Controls.Add(Me._optProformaMap_2)
        Me.Frame1.Controls.Add(Me._optProformaMap_1)
        Me.Frame1.Controls.Add(Me._optProformaMap_0)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(652, 423)
        Me.Frame1.TabIndex = 37
        Me.Frame1.TabStop = False
        '
        'optProformaMap
        '
        '
        'FormProformaMapLegend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(660, 429)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(2, 29)
        Me.Name = "FormProformaMapLegend"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Label Legend"
        Me.Frame1.ResumeLayout(False)
        CType(Me.optProformaMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
