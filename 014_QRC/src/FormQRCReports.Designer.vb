<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormQRCReports
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As ToolTip
    Public WithEvents txtReport As TextBox
    Public WithEvents picCharts As PictureBox
    Public WithEvents vscrPieCharts As VScrollBar
    Public WithEvents _tabQRReports_TabPage0 As TabPage
    Public WithEvents tabQRReports As TabControl
    Public WithEvents cmdPrint As Button
    Public WithEvents cmdRefresh As Button
    Public WithEvents cmdReportAdd As Button
    Public WithEvents cmdClose As Button
    Public WithEvents pic As PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.txtReport = New TextBox()
        Me.tabQRReports = New TabControl()
        Me._tabQRReports_TabPage0 = New TabPage()
        Me.picCharts = New PictureBox()
        Me.vscrPieCharts = New VScrollBar()
        Me.cmdPrint = New Button()
        Me.cmdRefresh = New Button()
        Me.cmdReportAdd = New Button()
        Me.cmdClose = New Button()
        Me.pic = New PictureBox()
        Me.btnPrintToCSV = New Button()
        Me.tabQRReports.SuspendLayout()
        Me._tabQRReports_TabPage0.SuspendLayout()
        CType(Me.picCharts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        ' 
        ' txtReport
        ' 
        Me.txtReport.AcceptsReturn = True
        Me.txtReport.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.txtReport.BackColor = SystemColors.Window
        Me.txtReport.BorderStyle = BorderStyle.FixedSingle
        Me.txtReport.Cursor = Cursors.IBeam
        Me.txtReport.Font = New Font("Courier New", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.txtReport.ForeColor = SystemColors.WindowText
        Me.txtReport.Location = New Point(9, 30)
        Me.txtReport.Margin = New Padding(4)
        Me.txtReport.MaxLength = 0
        Me.txtReport.Multiline = True
        Me.txtReport.Name = "txtReport"
        Me.txtReport.ReadOnly = True
        Me.txtReport.RightToLeft = RightToLeft.No
        Me.txtReport.ScrollBars = ScrollBars.Both
        Me.txtReport.Size = New Size(934, 673)
        Me.txtReport.TabIndex = 6
        Me.txtReport.Visible = False
        Me.txtReport.WordWrap = False
        ' 
        ' tabQRReports
        ' 
        Me.tabQRReports.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.tabQRReports.Controls.Add(Me._tabQRReports_TabPage0)
        Me.tabQRReports.ItemSize = New Size(42, 18)
        Me.tabQRReports.Location = New Point(0, 0)
        Me.tabQRReports.Margin = New Padding(4)
        Me.tabQRReports.Name = "tabQRReports"
        Me.tabQRReports.SelectedIndex = 0
        Me.tabQRReports.Size = New Size(953, 710)
        Me.tabQRReports.TabIndex = 0
        ' 
        ' _tabQRReports_TabPage0
        ' 
        Me._tabQRReports_TabPage0.Controls.Add(Me.picCharts)
        Me._tabQRReports_TabPage0.Controls.Add(Me.vscrPieCharts)
        Me._tabQRReports_TabPage0.Location = New Point(4, 22)
        Me._tabQRReports_TabPage0.Margin = New Padding(4)
        Me._tabQRReports_TabPage0.Name = "_tabQRReports_TabPage0"
        Me._tabQRReports_TabPage0.Size = New Size(945, 684)
        Me._tabQRReports_TabPage0.TabIndex = 0
        Me._tabQRReports_TabPage0.Text = "Charts"
        ' 
        ' picCharts
        ' 
        Me.picCharts.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.picCharts.BackColor = SystemColors.Control
        Me.picCharts.BorderStyle = BorderStyle.FixedSingle
        Me.picCharts.Cursor = Cursors.Default
        Me.picCharts.ForeColor = SystemColors.WindowText
        Me.picCharts.Location = New Point(9, 10)
        Me.picCharts.Margin = New Padding(4)
        Me.picCharts.Name = "picCharts"
        Me.picCharts.RightToLeft = RightToLeft.No
        Me.picCharts.Size = New Size(915, 670)
        Me.picCharts.TabIndex = 1
        Me.picCharts.TabStop = False
        ' 
        ' vscrPieCharts
        ' 
        Me.vscrPieCharts.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        Me.vscrPieCharts.Cursor = Cursors.Default
        Me.vscrPieCharts.LargeChange = 500
        Me.vscrPieCharts.Location = New Point(924, 30)
        Me.vscrPieCharts.Maximum = 33266
        Me.vscrPieCharts.Name = "vscrPieCharts"
        Me.vscrPieCharts.Size = New Size(17, 654)
        Me.vscrPieCharts.SmallChange = 50
        Me.vscrPieCharts.TabIndex = 5
        Me.vscrPieCharts.TabStop = True
        ' 
        ' cmdPrint
        ' 
        Me.cmdPrint.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.cmdPrint.BackColor = Color.FromArgb(CByte(28), CByte(104), CByte(159))
        Me.cmdPrint.Cursor = Cursors.Default
        Me.cmdPrint.ForeColor = Color.White
        Me.cmdPrint.Location = New Point(149, 719)
        Me.cmdPrint.Margin = New Padding(4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = RightToLeft.No
        Me.cmdPrint.Size = New Size(113, 31)
        Me.cmdPrint.TabIndex = 7
        Me.cmdPrint.Text = "Print to PDF"
        Me.cmdPrint.UseVisualStyleBackColor = False
        ' 
        ' cmdRefresh
        ' 
        Me.cmdRefresh.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.cmdRefresh.BackColor = Color.FromArgb(CByte(28), CByte(104), CByte(159))
        Me.cmdRefresh.Cursor = Cursors.Default
        Me.cmdRefresh.ForeColor = Color.White
        Me.cmdRefresh.Location = New Point(9, 719)
        Me.cmdRefresh.Margin = New Padding(4)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.RightToLeft = RightToLeft.No
        Me.cmdRefresh.Size = New Size(132, 31)
        Me.cmdRefresh.TabIndex = 4
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        ' 
        ' cmdReportAdd
        ' 
        Me.cmdReportAdd.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdReportAdd.BackColor = Color.FromArgb(CByte(28), CByte(104), CByte(159))
        Me.cmdReportAdd.Cursor = Cursors.Default
        Me.cmdReportAdd.ForeColor = Color.White
        Me.cmdReportAdd.Location = New Point(687, 719)
        Me.cmdReportAdd.Margin = New Padding(4)
        Me.cmdReportAdd.Name = "cmdReportAdd"
        Me.cmdReportAdd.RightToLeft = RightToLeft.No
        Me.cmdReportAdd.Size = New Size(145, 31)
        Me.cmdReportAdd.TabIndex = 3
        Me.cmdReportAdd.Text = "Manage Reports"
        Me.cmdReportAdd.UseVisualStyleBackColor = False
        ' 
        ' cmdClose
        ' 
        Me.cmdClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdClose.BackColor = Color.FromArgb(CByte(28), CByte(104), CByte(159))
        Me.cmdClose.Cursor = Cursors.Default
        Me.cmdClose.ForeColor = Color.White
        Me.cmdClose.Location = New Point(840, 719)
        Me.cmdClose.Margin = New Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = RightToLeft.No
        Me.cmdClose.Size = New Size(113, 31)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        ' 
        ' pic
        ' 
        Me.pic.BackColor = Color.White
        Me.pic.BorderStyle = BorderStyle.Fixed3D
        Me.pic.Cursor = Cursors.Default
        Me.pic.ForeColor = SystemColors.ControlText
        Me.pic.Location = New Point(327, 207)
        Me.pic.Margin = New Padding(4)
        Me.pic.Name = "pic"
        Me.pic.RightToLeft = RightToLeft.No
        Me.pic.Size = New Size(354, 373)
        Me.pic.TabIndex = 8
        Me.pic.TabStop = False
        ' 
        ' btnPrintToCSV
        ' 
        Me.btnPrintToCSV.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.btnPrintToCSV.BackColor = Color.FromArgb(CByte(28), CByte(104), CByte(159))
        Me.btnPrintToCSV.Cursor = Cursors.Default
        Me.btnPrintToCSV.Enabled = False
        Me.btnPrintToCSV.ForeColor = Color.White
        Me.btnPrintToCSV.Location = New Point(270, 719)
        Me.btnPrintToCSV.Margin = New Padding(4)
        Me.btnPrintToCSV.Name = "btnPrintToCSV"
        Me.btnPrintToCSV.RightToLeft = RightToLeft.No
        Me.btnPrintToCSV.Size = New Size(113, 31)
        Me.btnPrintToCSV.TabIndex = 9
        Me.btnPrintToCSV.Text = "Export to CSV"
        Me.btnPrintToCSV.UseVisualStyleBackColor = False
        ' 
        ' FormQRCReports
        ' 
        Me.AutoScaleDimensions = New SizeF(7F, 16F)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = SystemColors.Control
        Me.ClientSize = New Size(958, 753)
        Me.Controls.Add(Me.btnPrintToCSV)
        Me.Controls.Add(Me.txtReport)
        Me.Controls.Add(Me.tabQRReports)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cmdReportAdd)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.pic)
        Me.Cursor = Cursors.Default
        Me.Font = New Font("Tahoma", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.Icon = My.Resources.Resources.IAFormIcon
        Me.Location = New Point(8, 30)
        Me.Margin = New Padding(4)
        Me.Name = "FormQRCReports"
        Me.RightToLeft = RightToLeft.No
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Campaign Reports"
        Me.tabQRReports.ResumeLayout(False)
        Me._tabQRReports_TabPage0.ResumeLayout(False)
        CType(Me.picCharts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnPrintToCSV As Button
End Class
