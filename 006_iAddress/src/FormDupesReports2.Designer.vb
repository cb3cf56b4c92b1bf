<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDupesReports2
#Region "Windows Form Designer generated code "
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
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents _sstDupeReports_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _sstDupeReports_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
	Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
	Public WithEvents _sstDupeReports_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents VScroll2 As System.Windows.Forms.VScrollBar
	Public WithEvents HScroll2 As System.Windows.Forms.HScrollBar
	Public WithEvents _sstDupeReports_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents sstDupeReports As System.Windows.Forms.TabControl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDupesReports2))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.sstDupeReports = New System.Windows.Forms.TabControl()
        Me._sstDupeReports_TabPage0 = New System.Windows.Forms.TabPage()
        Me.pdfDupeReport = New System.Windows.Forms.WebBrowser()
        Me._sstDupeReports_TabPage1 = New System.Windows.Forms.TabPage()
        Me.pdfCommonReport = New System.Windows.Forms.WebBrowser()
        Me._sstDupeReports_TabPage2 = New System.Windows.Forms.TabPage()
        Me.pdfLocationMatrix = New System.Windows.Forms.WebBrowser()
        Me.HScroll1 = New System.Windows.Forms.HScrollBar()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me._sstDupeReports_TabPage3 = New System.Windows.Forms.TabPage()
        Me.pdfMultipleMatrix = New System.Windows.Forms.WebBrowser()
        Me.VScroll2 = New System.Windows.Forms.VScrollBar()
        Me.HScroll2 = New System.Windows.Forms.HScrollBar()
        Me.sstDupeReports.SuspendLayout()
        Me._sstDupeReports_TabPage0.SuspendLayout()
        Me._sstDupeReports_TabPage1.SuspendLayout()
        Me._sstDupeReports_TabPage2.SuspendLayout()
        Me._sstDupeReports_TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(476, 443)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(104, 31)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Location = New System.Drawing.Point(588, 443)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(104, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'sstDupeReports
        '
        Me.sstDupeReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sstDupeReports.Controls.Add(Me._sstDupeReports_TabPage0)
        Me.sstDupeReports.Controls.Add(Me._sstDupeReports_TabPage1)
        Me.sstDupeReports.Controls.Add(Me._sstDupeReports_TabPage2)
        Me.sstDupeReports.Controls.Add(Me._sstDupeReports_TabPage3)
        Me.sstDupeReports.ItemSize = New System.Drawing.Size(42, 18)
        Me.sstDupeReports.Location = New System.Drawing.Point(0, 0)
        Me.sstDupeReports.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sstDupeReports.Name = "sstDupeReports"
        Me.sstDupeReports.SelectedIndex = 2
        Me.sstDupeReports.Size = New System.Drawing.Size(701, 434)
        Me.sstDupeReports.TabIndex = 0
        '
        '_sstDupeReports_TabPage0
        '
        Me._sstDupeReports_TabPage0.Controls.Add(Me.pdfDupeReport)
        Me._sstDupeReports_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._sstDupeReports_TabPage0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._sstDupeReports_TabPage0.Name = "_sstDupeReports_TabPage0"
        Me._sstDupeReports_TabPage0.Size = New System.Drawing.Size(693, 408)
        Me._sstDupeReports_TabPage0.TabIndex = 0
        Me._sstDupeReports_TabPage0.Text = "Duplicate Report"
        '
        'pdfDupeReport
        '
        Me.pdfDupeReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pdfDupeReport.Location = New System.Drawing.Point(0, 0)
        Me.pdfDupeReport.Name = "pdfDupeReport"
        Me.pdfDupeReport.Size = New System.Drawing.Size(693, 408)
        Me.pdfDupeReport.TabIndex = 5
        '
        '_sstDupeReports_TabPage1
        '
        Me._sstDupeReports_TabPage1.Controls.Add(Me.pdfCommonReport)
        Me._sstDupeReports_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._sstDupeReports_TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._sstDupeReports_TabPage1.Name = "_sstDupeReports_TabPage1"
        Me._sstDupeReports_TabPage1.Size = New System.Drawing.Size(693, 408)
        Me._sstDupeReports_TabPage1.TabIndex = 1
        Me._sstDupeReports_TabPage1.Text = "Common Records Report"
        '
        'pdfCommonReport
        '
        Me.pdfCommonReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pdfCommonReport.Location = New System.Drawing.Point(0, 0)
        Me.pdfCommonReport.Name = "pdfCommonReport"
        Me.pdfCommonReport.Size = New System.Drawing.Size(693, 408)
        Me.pdfCommonReport.TabIndex = 0
        '
        '_sstDupeReports_TabPage2
        '
        Me._sstDupeReports_TabPage2.Controls.Add(Me.pdfLocationMatrix)
        Me._sstDupeReports_TabPage2.Controls.Add(Me.HScroll1)
        Me._sstDupeReports_TabPage2.Controls.Add(Me.VScroll1)
        Me._sstDupeReports_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._sstDupeReports_TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._sstDupeReports_TabPage2.Name = "_sstDupeReports_TabPage2"
        Me._sstDupeReports_TabPage2.Size = New System.Drawing.Size(693, 408)
        Me._sstDupeReports_TabPage2.TabIndex = 2
        Me._sstDupeReports_TabPage2.Text = "Location Matrix"
        '
        'pdfLocationMatrix
        '
        Me.pdfLocationMatrix.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pdfLocationMatrix.Location = New System.Drawing.Point(0, 0)
        Me.pdfLocationMatrix.Name = "pdfLocationMatrix"
        Me.pdfLocationMatrix.Size = New System.Drawing.Size(693, 408)
        Me.pdfLocationMatrix.TabIndex = 10
        '
        'HScroll1
        '
        Me.HScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScroll1.Enabled = False
        Me.HScroll1.Location = New System.Drawing.Point(9, 404)
        Me.HScroll1.Maximum = 32776
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScroll1.Size = New System.Drawing.Size(664, 17)
        Me.HScroll1.TabIndex = 8
        Me.HScroll1.TabStop = True
        '
        'VScroll1
        '
        Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll1.Enabled = False
        Me.VScroll1.Location = New System.Drawing.Point(672, 39)
        Me.VScroll1.Maximum = 32776
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(17, 366)
        Me.VScroll1.TabIndex = 9
        Me.VScroll1.TabStop = True
        '
        '_sstDupeReports_TabPage3
        '
        Me._sstDupeReports_TabPage3.Controls.Add(Me.pdfMultipleMatrix)
        Me._sstDupeReports_TabPage3.Controls.Add(Me.VScroll2)
        Me._sstDupeReports_TabPage3.Controls.Add(Me.HScroll2)
        Me._sstDupeReports_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._sstDupeReports_TabPage3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._sstDupeReports_TabPage3.Name = "_sstDupeReports_TabPage3"
        Me._sstDupeReports_TabPage3.Size = New System.Drawing.Size(693, 408)
        Me._sstDupeReports_TabPage3.TabIndex = 3
        Me._sstDupeReports_TabPage3.Text = "Multiple Duplicate Matrix"
        '
        'pdfMultipleMatrix
        '
        Me.pdfMultipleMatrix.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pdfMultipleMatrix.Location = New System.Drawing.Point(0, 0)
        Me.pdfMultipleMatrix.Name = "pdfMultipleMatrix"
        Me.pdfMultipleMatrix.Size = New System.Drawing.Size(693, 408)
        Me.pdfMultipleMatrix.TabIndex = 12
        '
        'VScroll2
        '
        Me.VScroll2.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll2.Enabled = False
        Me.VScroll2.Location = New System.Drawing.Point(672, 39)
        Me.VScroll2.Maximum = 32776
        Me.VScroll2.Name = "VScroll2"
        Me.VScroll2.Size = New System.Drawing.Size(17, 366)
        Me.VScroll2.TabIndex = 11
        Me.VScroll2.TabStop = True
        '
        'HScroll2
        '
        Me.HScroll2.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScroll2.Enabled = False
        Me.HScroll2.Location = New System.Drawing.Point(9, 404)
        Me.HScroll2.Maximum = 32776
        Me.HScroll2.Name = "HScroll2"
        Me.HScroll2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScroll2.Size = New System.Drawing.Size(664, 17)
        Me.HScroll2.TabIndex = 10
        Me.HScroll2.TabStop = True
        '
        'FormDupesReports2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(703, 479)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.sstDupeReports)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormDupesReports2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicate Report"
        Me.sstDupeReports.ResumeLayout(False)
        Me._sstDupeReports_TabPage0.ResumeLayout(False)
        Me._sstDupeReports_TabPage1.ResumeLayout(False)
        Me._sstDupeReports_TabPage2.ResumeLayout(False)
        Me._sstDupeReports_TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pdfDupeReport As System.Windows.Forms.WebBrowser
    Friend WithEvents pdfCommonReport As System.Windows.Forms.WebBrowser
    Friend WithEvents pdfLocationMatrix As System.Windows.Forms.WebBrowser
    Friend WithEvents pdfMultipleMatrix As System.Windows.Forms.WebBrowser
#End Region
End Class
