<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormJobNameDate
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lblJobName As System.Windows.Forms.Label
    Public WithEvents txtJobName As System.Windows.Forms.TextBox
    Public WithEvents lblMailingDate As System.Windows.Forms.Label
    Public WithEvents dtpMailingDate As System.Windows.Forms.DateTimePicker
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblJobName = New System.Windows.Forms.Label
        Me.txtJobName = New System.Windows.Forms.TextBox
        Me.lblMailingDate = New System.Windows.Forms.Label
        Me.dtpMailingDate = New System.Windows.Forms.DateTimePicker
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblJobName.Location = New System.Drawing.Point(16, 20)
        Me.lblJobName.Size = New System.Drawing.Size(120, 20)
        Me.lblJobName.Text = "Job name:"
        Me.txtJobName.Location = New System.Drawing.Point(140, 18)
        Me.txtJobName.Size = New System.Drawing.Size(240, 20)
        Me.txtJobName.Name = "txtJobName"
        Me.lblMailingDate.Location = New System.Drawing.Point(16, 56)
        Me.lblMailingDate.Size = New System.Drawing.Size(120, 20)
        Me.lblMailingDate.Text = "Mailing date:"
        Me.dtpMailingDate.Location = New System.Drawing.Point(140, 54)
        Me.dtpMailingDate.Size = New System.Drawing.Size(240, 20)
        Me.dtpMailingDate.Name = "dtpMailingDate"
        Me.cmdBack.Location = New System.Drawing.Point(140, 100)
        Me.cmdBack.Size = New System.Drawing.Size(75, 25)
        Me.cmdBack.Text = "< Back"
        Me.cmdBack.Name = "cmdBack"
        Me.cmdNext.Location = New System.Drawing.Point(222, 100)
        Me.cmdNext.Size = New System.Drawing.Size(75, 25)
        Me.cmdNext.Text = "Next >"
        Me.cmdNext.Name = "cmdNext"
        Me.cmdCancel.Location = New System.Drawing.Point(305, 100)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Name = "cmdCancel"
        Me.AcceptButton = Me.cmdNext
        Me.ClientSize = New System.Drawing.Size(400, 140)
        Me.Controls.Add(Me.lblJobName)
        Me.Controls.Add(Me.txtJobName)
        Me.Controls.Add(Me.lblMailingDate)
        Me.Controls.Add(Me.dtpMailingDate)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "FormJobNameDate"
        Me.Text = "Job Wizard - Job Name and Mailing Date"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
