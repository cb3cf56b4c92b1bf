Namespace Update
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents pbProgress As System.Windows.Forms.ProgressBar
    Public WithEvents lstResults As System.Windows.Forms.ListBox
    Public WithEvents cmdUpdate As System.Windows.Forms.Button
    Public WithEvents cmdAbout As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.lstResults = New System.Windows.Forms.ListBox()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdAbout = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = False
        Me.lblStatus.Location = New System.Drawing.Point(12, 9)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(460, 34)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Click Update to install the downloaded updates."
        '
        'pbProgress
        '
        Me.pbProgress.Location = New System.Drawing.Point(12, 46)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(460, 20)
        Me.pbProgress.TabIndex = 1
        '
        'lstResults
        '
        Me.lstResults.HorizontalScrollbar = True
        Me.lstResults.IntegralHeight = False
        Me.lstResults.Location = New System.Drawing.Point(12, 72)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(460, 180)
        Me.lstResults.TabIndex = 2
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(234, 262)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(75, 25)
        Me.cmdUpdate.TabIndex = 3
        Me.cmdUpdate.Text = "Update"
        '
        'cmdAbout
        '
        Me.cmdAbout.Location = New System.Drawing.Point(315, 262)
        Me.cmdAbout.Name = "cmdAbout"
        Me.cmdAbout.Size = New System.Drawing.Size(75, 25)
        Me.cmdAbout.TabIndex = 4
        Me.cmdAbout.Text = "About"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(397, 262)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 25)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "Close"
        '
        'frmMain
        '
        Me.AcceptButton = Me.cmdUpdate
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(484, 299)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.pbProgress)
        Me.Controls.Add(Me.lstResults)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdAbout)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "iAddress™ Update"
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
