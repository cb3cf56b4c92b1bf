<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDSF2
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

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

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdYes As System.Windows.Forms.Button
    Public WithEvents cmdNo As System.Windows.Forms.Button
    Public WithEvents cmdOrder As System.Windows.Forms.Button
    Public WithEvents wwwQuote As System.Windows.Forms.WebBrowser
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdYes = New System.Windows.Forms.Button()
        Me.cmdNo = New System.Windows.Forms.Button()
        Me.cmdOrder = New System.Windows.Forms.Button()
        Me.wwwQuote = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'cmdYes
        '
        Me.cmdYes.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdYes.ForeColor = System.Drawing.Color.White
        Me.cmdYes.Location = New System.Drawing.Point(159, 374)
        Me.cmdYes.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdYes.Size = New System.Drawing.Size(188, 50)
        Me.cmdYes.TabIndex = 3
        Me.cmdYes.Text = "Yes, charge my account"
        Me.cmdYes.UseVisualStyleBackColor = False
        '
        'cmdNo
        '
        Me.cmdNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNo.ForeColor = System.Drawing.Color.White
        Me.cmdNo.Location = New System.Drawing.Point(355, 374)
        Me.cmdNo.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNo.Size = New System.Drawing.Size(188, 50)
        Me.cmdNo.TabIndex = 2
        Me.cmdNo.Text = "No, I will not be using walk sequencing"
        Me.cmdNo.UseVisualStyleBackColor = False
        '
        'cmdOrder
        '
        Me.cmdOrder.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOrder.ForeColor = System.Drawing.Color.White
        Me.cmdOrder.Location = New System.Drawing.Point(9, 374)
        Me.cmdOrder.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOrder.Name = "cmdOrder"
        Me.cmdOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOrder.Size = New System.Drawing.Size(104, 50)
        Me.cmdOrder.TabIndex = 1
        Me.cmdOrder.Text = "Order Records"
        Me.cmdOrder.UseVisualStyleBackColor = False
        '
        'wwwQuote
        '
        Me.wwwQuote.Location = New System.Drawing.Point(0, 0)
        Me.wwwQuote.Margin = New System.Windows.Forms.Padding(4)
        Me.wwwQuote.Name = "wwwQuote"
        Me.wwwQuote.Size = New System.Drawing.Size(552, 366)
        Me.wwwQuote.TabIndex = 0
        '
        'FormDSF2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(552, 430)
        Me.Controls.Add(Me.cmdYes)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdOrder)
        Me.Controls.Add(Me.wwwQuote)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 33)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDSF2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Walk Sequencing"
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
