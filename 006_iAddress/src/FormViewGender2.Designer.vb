<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormViewGender2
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormViewGender2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DBGrid = New System.Windows.Forms.DataGridView()
        Me.optNameAG = New System.Windows.Forms.RadioButton()
        Me.optNameHN = New System.Windows.Forms.RadioButton()
        Me.optNameOS = New System.Windows.Forms.RadioButton()
        Me.optNameTZ = New System.Windows.Forms.RadioButton()
        CType(Me.DBGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DBGrid
        '
        Me.DBGrid.AllowUserToAddRows = False
        Me.DBGrid.AllowUserToDeleteRows = False
        Me.DBGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DBGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DBGrid.Location = New System.Drawing.Point(0, 37)
        Me.DBGrid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DBGrid.Name = "DBGrid"
        Me.DBGrid.ReadOnly = True
        Me.DBGrid.Size = New System.Drawing.Size(358, 453)
        Me.DBGrid.TabIndex = 1
        '
        'optNameAG
        '
        Me.optNameAG.AutoSize = True
        Me.optNameAG.Checked = True
        Me.optNameAG.Location = New System.Drawing.Point(12, 10)
        Me.optNameAG.Name = "optNameAG"
        Me.optNameAG.Size = New System.Drawing.Size(47, 20)
        Me.optNameAG.TabIndex = 2
        Me.optNameAG.TabStop = True
        Me.optNameAG.Text = "A-G"
        Me.optNameAG.UseVisualStyleBackColor = True
        '
        'optNameHN
        '
        Me.optNameHN.AutoSize = True
        Me.optNameHN.Location = New System.Drawing.Point(99, 10)
        Me.optNameHN.Name = "optNameHN"
        Me.optNameHN.Size = New System.Drawing.Size(47, 20)
        Me.optNameHN.TabIndex = 3
        Me.optNameHN.Text = "H-N"
        Me.optNameHN.UseVisualStyleBackColor = True
        '
        'optNameOS
        '
        Me.optNameOS.AutoSize = True
        Me.optNameOS.Location = New System.Drawing.Point(186, 10)
        Me.optNameOS.Name = "optNameOS"
        Me.optNameOS.Size = New System.Drawing.Size(48, 20)
        Me.optNameOS.TabIndex = 4
        Me.optNameOS.Text = "O-S"
        Me.optNameOS.UseVisualStyleBackColor = True
        '
        'optNameTZ
        '
        Me.optNameTZ.AutoSize = True
        Me.optNameTZ.Location = New System.Drawing.Point(274, 10)
        Me.optNameTZ.Name = "optNameTZ"
        Me.optNameTZ.Size = New System.Drawing.Size(46, 20)
        Me.optNameTZ.TabIndex = 5
        Me.optNameTZ.Text = "T-Z"
        Me.optNameTZ.UseVisualStyleBackColor = True
        '
        'FormViewGender2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(360, 490)
        Me.Controls.Add(Me.optNameTZ)
        Me.Controls.Add(Me.optNameOS)
        Me.Controls.Add(Me.optNameHN)
        Me.Controls.Add(Me.optNameAG)
        Me.Controls.Add(Me.DBGrid)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
        Me.Name = "FormViewGender2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View Gender/Names"
        CType(Me.DBGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents DBGrid As System.Windows.Forms.DataGridView
    Friend WithEvents optNameAG As RadioButton
    Friend WithEvents optNameHN As RadioButton
    Friend WithEvents optNameOS As RadioButton
    Friend WithEvents optNameTZ As RadioButton
#End Region
End Class
