<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUSGenericReports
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
    Public WithEvents cmdLastPage As System.Windows.Forms.Button
    Public WithEvents cmdNextPage As System.Windows.Forms.Button
    Public WithEvents cmdPreviousPage As System.Windows.Forms.Button
    Public WithEvents cmdFirstPage As System.Windows.Forms.Button
    Public WithEvents FramePosition As System.Windows.Forms.Panel
    Public WithEvents rtbReport As System.Windows.Forms.RichTextBox
    Public WithEvents cmdSavePDF As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents FrameOptions As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents printDoc As System.Drawing.Printing.PrintDocument
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.printDoc = New System.Drawing.Printing.PrintDocument
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FramePosition = New System.Windows.Forms.Panel
        Me.cmdLastPage = New System.Windows.Forms.Button
        Me.cmdNextPage = New System.Windows.Forms.Button
        Me.cmdPreviousPage = New System.Windows.Forms.Button
        Me.cmdFirstPage = New System.Windows.Forms.Button
        Me.rtbReport = New System.Windows.Forms.RichTextBox
        Me.FrameOptions = New System.Windows.Forms.Panel
        Me.cmdSavePDF = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.FramePosition.SuspendLayout()
        Me.FrameOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'FramePosition
        '
        Me.FramePosition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FramePosition.BackColor = System.Drawing.Color.White
        Me.FramePosition.Controls.Add(Me.cmdLastPage)
        Me.FramePosition.Controls.Add(Me.cmdNextPage)
        Me.FramePosition.Controls.Add(Me.cmdPreviousPage)
        Me.FramePosition.Controls.Add(Me.cmdFirstPage)
        Me.FramePosition.Cursor = System.Windows.Forms.Cursors.Default
        Me.FramePosition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePosition.Location = New System.Drawing.Point(0, 0)
        Me.FramePosition.Margin = New System.Windows.Forms.Padding(4)
        Me.FramePosition.Name = "FramePosition"
        Me.FramePosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePosition.Size = New System.Drawing.Size(727, 41)
        Me.FramePosition.TabIndex = 5
        '
        'cmdLastPage
        '
        Me.cmdLastPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLastPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdLastPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLastPage.ForeColor = System.Drawing.Color.White
        Me.cmdLastPage.Location = New System.Drawing.Point(663, 7)
        Me.cmdLastPage.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdLastPage.Name = "cmdLastPage"
        Me.cmdLastPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLastPage.Size = New System.Drawing.Size(57, 27)
        Me.cmdLastPage.TabIndex = 9
        Me.cmdLastPage.Text = "Last"
        Me.cmdLastPage.UseVisualStyleBackColor = False
        '
        'cmdNextPage
        '
        Me.cmdNextPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNextPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdNextPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNextPage.ForeColor = System.Drawing.Color.White
        Me.cmdNextPage.Location = New System.Drawing.Point(399, 7)
        Me.cmdNextPage.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdNextPage.Name = "cmdNextPage"
        Me.cmdNextPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNextPage.Size = New System.Drawing.Size(29, 27)
        Me.cmdNextPage.TabIndex = 8
        Me.cmdNextPage.Text = ">>"
        Me.cmdNextPage.UseVisualStyleBackColor = False
        '
        'cmdPreviousPage
        '
        Me.cmdPreviousPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPreviousPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPreviousPage.ForeColor = System.Drawing.Color.White
        Me.cmdPreviousPage.Location = New System.Drawing.Point(317, 7)
        Me.cmdPreviousPage.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPreviousPage.Name = "cmdPreviousPage"
        Me.cmdPreviousPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPreviousPage.Size = New System.Drawing.Size(29, 27)
        Me.cmdPreviousPage.TabIndex = 7
        Me.cmdPreviousPage.Text = "<<"
        Me.cmdPreviousPage.UseVisualStyleBackColor = False
        '
        'cmdFirstPage
        '
        Me.cmdFirstPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdFirstPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFirstPage.ForeColor = System.Drawing.Color.White
        Me.cmdFirstPage.Location = New System.Drawing.Point(16, 7)
        Me.cmdFirstPage.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdFirstPage.Name = "cmdFirstPage"
        Me.cmdFirstPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFirstPage.Size = New System.Drawing.Size(57, 27)
        Me.cmdFirstPage.TabIndex = 6
        Me.cmdFirstPage.Text = "First"
        Me.cmdFirstPage.UseVisualStyleBackColor = False
        '
        'rtbReport
        '
        Me.rtbReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rtbReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbReport.Location = New System.Drawing.Point(0, 49)
        Me.rtbReport.Margin = New System.Windows.Forms.Padding(4)
        Me.rtbReport.Name = "rtbReport"
        Me.rtbReport.ReadOnly = True
        Me.rtbReport.Size = New System.Drawing.Size(727, 466)
        Me.rtbReport.TabIndex = 0
        Me.rtbReport.Text = ""
        '
        'FrameOptions
        '
        Me.FrameOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameOptions.BackColor = System.Drawing.Color.White
        Me.FrameOptions.Controls.Add(Me.cmdSavePDF)
        Me.FrameOptions.Controls.Add(Me.cmdClose)
        Me.FrameOptions.Controls.Add(Me.cmdPrint)
        Me.FrameOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameOptions.Location = New System.Drawing.Point(0, 520)
        Me.FrameOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.FrameOptions.Name = "FrameOptions"
        Me.FrameOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameOptions.Size = New System.Drawing.Size(727, 50)
        Me.FrameOptions.TabIndex = 1
        '
        'cmdSavePDF
        '
        Me.cmdSavePDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSavePDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdSavePDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSavePDF.ForeColor = System.Drawing.Color.White
        Me.cmdSavePDF.Location = New System.Drawing.Point(134, 14)
        Me.cmdSavePDF.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSavePDF.Name = "cmdSavePDF"
        Me.cmdSavePDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSavePDF.Size = New System.Drawing.Size(104, 27)
        Me.cmdSavePDF.TabIndex = 13
        Me.cmdSavePDF.Text = "Save PDF"
        Me.cmdSavePDF.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(597, 14)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(113, 27)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.Color.White
        Me.cmdPrint.Location = New System.Drawing.Point(13, 14)
        Me.cmdPrint.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(113, 27)
        Me.cmdPrint.TabIndex = 3
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'FormUSGenericReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(733, 571)
        Me.Controls.Add(Me.FramePosition)
        Me.Controls.Add(Me.rtbReport)
        Me.Controls.Add(Me.FrameOptions)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = My.Resources.IAFormIcon
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "FormUSGenericReports"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Qualification Report"
        Me.FramePosition.ResumeLayout(False)
        Me.FrameOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

End Sub
#End Region
End Class
