<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormPrinterSelect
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
	Public WithEvents cmbPaperBins As System.Windows.Forms.ComboBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents txtNumCopies As System.Windows.Forms.TextBox
	Public WithEvents cmbPrinters As System.Windows.Forms.ComboBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPrinterSelect))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbPaperBins = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.txtNumCopies = New System.Windows.Forms.TextBox()
        Me.cmbPrinters = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmbPaperBins
        '
        Me.cmbPaperBins.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPaperBins.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPaperBins.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPaperBins.Location = New System.Drawing.Point(9, 70)
        Me.cmbPaperBins.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPaperBins.Name = "cmbPaperBins"
        Me.cmbPaperBins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPaperBins.Size = New System.Drawing.Size(186, 24)
        Me.cmbPaperBins.TabIndex = 7
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(203, 138)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 31)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.Color.White
        Me.cmdPrint.Location = New System.Drawing.Point(9, 138)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(85, 31)
        Me.cmdPrint.TabIndex = 3
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'txtNumCopies
        '
        Me.txtNumCopies.AcceptsReturn = True
        Me.txtNumCopies.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumCopies.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumCopies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNumCopies.Location = New System.Drawing.Point(167, 102)
        Me.txtNumCopies.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNumCopies.MaxLength = 0
        Me.txtNumCopies.Name = "txtNumCopies"
        Me.txtNumCopies.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNumCopies.Size = New System.Drawing.Size(28, 23)
        Me.txtNumCopies.TabIndex = 1
        Me.txtNumCopies.Text = "1"
        '
        'cmbPrinters
        '
        Me.cmbPrinters.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPrinters.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPrinters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPrinters.Location = New System.Drawing.Point(9, 25)
        Me.cmbPrinters.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPrinters.Name = "cmbPrinters"
        Me.cmbPrinters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPrinters.Size = New System.Drawing.Size(279, 24)
        Me.cmbPrinters.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(56, 21)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Tray"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(138, 21)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Number of Copies"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(65, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(10, 1)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Label1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(6, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(119, 21)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Printer Name"
        '
        'FormPrinterSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(300, 177)
        Me.Controls.Add(Me.cmbPrinters)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbPaperBins)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.txtNumCopies)
        Me.Controls.Add(Me.Label3)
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
        Me.Name = "FormPrinterSelect"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Printer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Label4 As System.Windows.Forms.Label
End Class
