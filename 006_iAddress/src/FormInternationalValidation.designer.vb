<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormInternationalValidation
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        ToolTip1 = New ToolTip(components)
        Label3 = New Label()
        Label2 = New Label()
        cmdAddFromFile = New Button()
        cmdProcess = New Button()
        cmdCancel = New Button()
        Panel1 = New Panel()
        txtReportFile = New TextBox()
        chkUpperLowerCase = New CheckBox()
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(9, 154)
        Label3.Name = "Label3"
        Label3.Size = New Size(101, 16)
        Label3.TabIndex = 30
        Label3.Text = "Generate Report"
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.FromArgb(CByte(235), CByte(240), CByte(249))
        Label2.Cursor = Cursors.Default
        Label2.ForeColor = SystemColors.ControlText
        Label2.Location = New Point(9, 13)
        Label2.Name = "Label2"
        Label2.RightToLeft = RightToLeft.No
        Label2.Size = New Size(384, 79)
        Label2.TabIndex = 29
        Label2.Text = "The international validation option checks the validity of your international addresses."
        Label2.TextAlign = ContentAlignment.TopCenter
        ' 
        ' cmdAddFromFile
        ' 
        cmdAddFromFile.BackColor = Color.FromArgb(CByte(28), CByte(104), CByte(159))
        cmdAddFromFile.Cursor = Cursors.Default
        cmdAddFromFile.ForeColor = Color.White
        cmdAddFromFile.Location = New Point(336, 173)
        cmdAddFromFile.Margin = New Padding(3, 4, 3, 4)
        cmdAddFromFile.Name = "cmdAddFromFile"
        cmdAddFromFile.RightToLeft = RightToLeft.No
        cmdAddFromFile.Size = New Size(63, 29)
        cmdAddFromFile.TabIndex = 30
        cmdAddFromFile.Text = "Browse"
        cmdAddFromFile.UseVisualStyleBackColor = False
        ' 
        ' cmdProcess
        ' 
        cmdProcess.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdProcess.BackColor = Color.FromArgb(CByte(28), CByte(104), CByte(159))
        cmdProcess.Cursor = Cursors.Default
        cmdProcess.ForeColor = Color.White
        cmdProcess.Location = New Point(163, 8)
        cmdProcess.Margin = New Padding(3, 4, 3, 4)
        cmdProcess.Name = "cmdProcess"
        cmdProcess.RightToLeft = RightToLeft.No
        cmdProcess.Size = New Size(113, 31)
        cmdProcess.TabIndex = 1
        cmdProcess.Text = "Process"
        cmdProcess.UseVisualStyleBackColor = False
        ' 
        ' cmdCancel
        ' 
        cmdCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdCancel.BackColor = Color.FromArgb(CByte(28), CByte(104), CByte(159))
        cmdCancel.Cursor = Cursors.Default
        cmdCancel.ForeColor = Color.White
        cmdCancel.Location = New Point(293, 8)
        cmdCancel.Margin = New Padding(3, 4, 3, 4)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.RightToLeft = RightToLeft.No
        cmdCancel.Size = New Size(113, 31)
        cmdCancel.TabIndex = 0
        cmdCancel.Text = "Cancel"
        cmdCancel.UseVisualStyleBackColor = False
        ' 
        ' Panel1
        ' 
        Panel1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Panel1.BorderStyle = BorderStyle.FixedSingle
        Panel1.Controls.Add(cmdCancel)
        Panel1.Controls.Add(cmdProcess)
        Panel1.Location = New Point(0, 395)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(411, 49)
        Panel1.TabIndex = 16
        ' 
        ' txtReportFile
        ' 
        txtReportFile.Location = New Point(24, 176)
        txtReportFile.Name = "txtReportFile"
        txtReportFile.Size = New Size(310, 23)
        txtReportFile.TabIndex = 34
        ' 
        ' chkUpperLowerCase
        ' 
        chkUpperLowerCase.AutoSize = True
        chkUpperLowerCase.Location = New Point(59, 95)
        chkUpperLowerCase.Name = "chkUpperLowerCase"
        chkUpperLowerCase.Size = New Size(132, 20)
        chkUpperLowerCase.TabIndex = 35
        chkUpperLowerCase.Text = "Upper/Lower Case"
        chkUpperLowerCase.UseVisualStyleBackColor = True
        ' 
        ' FormInternationalValidation
        ' 
        AutoScaleDimensions = New SizeF(7F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.FromArgb(CByte(235), CByte(240), CByte(249))
        ClientSize = New Size(411, 444)
        Controls.Add(chkUpperLowerCase)
        Controls.Add(txtReportFile)
        Controls.Add(cmdAddFromFile)
        Controls.Add(Label3)
        Controls.Add(Panel1)
        Controls.Add(Label2)
        Cursor = Cursors.Default
        Font = New Font("Tahoma", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = My.Resources.Resources.IAFormIcon
        Location = New Point(3, 23)
        Margin = New Padding(3, 4, 3, 4)
        MaximizeBox = False
        MinimizeBox = False
        Name = "FormInternationalValidation"
        RightToLeft = RightToLeft.No
        StartPosition = FormStartPosition.CenterParent
        Text = "International Address Validation"
        Panel1.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Public ToolTip1 As ToolTip
    Public WithEvents Label2 As Label
    Public WithEvents cmdAddFromFile As Button
    Public WithEvents cmdProcess As Button
    Public WithEvents cmdCancel As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents txtReportFile As TextBox
    Friend WithEvents chkUpperLowerCase As CheckBox
End Class
