<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormGenderize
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
    Public WithEvents lblColumn As System.Windows.Forms.Label
    Public WithEvents cmbColumn As System.Windows.Forms.ComboBox
    Public WithEvents lblUpdateCol As System.Windows.Forms.Label
    Public WithEvents txtUpdateCol As System.Windows.Forms.TextBox
    Public WithEvents optAutomatic As System.Windows.Forms.RadioButton
    Public WithEvents optEnglish As System.Windows.Forms.RadioButton
    Public WithEvents optFrench As System.Windows.Forms.RadioButton
    Public WithEvents lblEnglish As System.Windows.Forms.Label
    Public WithEvents lblFrench As System.Windows.Forms.Label
    Public WithEvents lblMasculine As System.Windows.Forms.Label
    Public WithEvents _txtEnglish_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtFrench_0 As System.Windows.Forms.TextBox
    Public WithEvents lblFeminine As System.Windows.Forms.Label
    Public WithEvents _txtEnglish_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtFrench_1 As System.Windows.Forms.TextBox
    Public WithEvents lblAndrogynous As System.Windows.Forms.Label
    Public WithEvents _txtEnglish_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtFrench_2 As System.Windows.Forms.TextBox
    Public WithEvents lblNoMatch As System.Windows.Forms.Label
    Public WithEvents _txtEnglish_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtFrench_3 As System.Windows.Forms.TextBox
    Public WithEvents cmdBack As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblColumn = New System.Windows.Forms.Label
        Me.cmbColumn = New System.Windows.Forms.ComboBox
        Me.lblUpdateCol = New System.Windows.Forms.Label
        Me.txtUpdateCol = New System.Windows.Forms.TextBox
        Me.optAutomatic = New System.Windows.Forms.RadioButton
        Me.optEnglish = New System.Windows.Forms.RadioButton
        Me.optFrench = New System.Windows.Forms.RadioButton
        Me.lblEnglish = New System.Windows.Forms.Label
        Me.lblFrench = New System.Windows.Forms.Label
        Me.lblMasculine = New System.Windows.Forms.Label
        Me._txtEnglish_0 = New System.Windows.Forms.TextBox
        Me._txtFrench_0 = New System.Windows.Forms.TextBox
        Me.lblFeminine = New System.Windows.Forms.Label
        Me._txtEnglish_1 = New System.Windows.Forms.TextBox
        Me._txtFrench_1 = New System.Windows.Forms.TextBox
        Me.lblAndrogynous = New System.Windows.Forms.Label
        Me._txtEnglish_2 = New System.Windows.Forms.TextBox
        Me._txtFrench_2 = New System.Windows.Forms.TextBox
        Me.lblNoMatch = New System.Windows.Forms.Label
        Me._txtEnglish_3 = New System.Windows.Forms.TextBox
        Me._txtFrench_3 = New System.Windows.Forms.TextBox
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblColumn.Location = New System.Drawing.Point(16, 16)
        Me.lblColumn.Size = New System.Drawing.Size(150, 20)
        Me.lblColumn.Name = "lblColumn"
        Me.lblColumn.Text = "Column to genderize:"
        Me.Controls.Add(Me.lblColumn)
        Me.cmbColumn.Location = New System.Drawing.Point(170, 14)
        Me.cmbColumn.Size = New System.Drawing.Size(200, 21)
        Me.cmbColumn.Name = "cmbColumn"
        Me.Controls.Add(Me.cmbColumn)
        Me.lblUpdateCol.Location = New System.Drawing.Point(16, 44)
        Me.lblUpdateCol.Size = New System.Drawing.Size(150, 20)
        Me.lblUpdateCol.Name = "lblUpdateCol"
        Me.lblUpdateCol.Text = "Column to update:"
        Me.Controls.Add(Me.lblUpdateCol)
        Me.txtUpdateCol.Location = New System.Drawing.Point(170, 42)
        Me.txtUpdateCol.Size = New System.Drawing.Size(200, 20)
        Me.txtUpdateCol.Name = "txtUpdateCol"
        Me.Controls.Add(Me.txtUpdateCol)
        Me.optAutomatic.Location = New System.Drawing.Point(16, 76)
        Me.optAutomatic.Size = New System.Drawing.Size(200, 20)
        Me.optAutomatic.Name = "optAutomatic"
        Me.optAutomatic.Text = "Language from the address"
        Me.Controls.Add(Me.optAutomatic)
        Me.optEnglish.Location = New System.Drawing.Point(220, 76)
        Me.optEnglish.Size = New System.Drawing.Size(90, 20)
        Me.optEnglish.Name = "optEnglish"
        Me.optEnglish.Text = "All English"
        Me.Controls.Add(Me.optEnglish)
        Me.optFrench.Location = New System.Drawing.Point(310, 76)
        Me.optFrench.Size = New System.Drawing.Size(90, 20)
        Me.optFrench.Name = "optFrench"
        Me.optFrench.Text = "All French"
        Me.Controls.Add(Me.optFrench)
        Me.lblEnglish.Location = New System.Drawing.Point(170, 104)
        Me.lblEnglish.Size = New System.Drawing.Size(100, 20)
        Me.lblEnglish.Name = "lblEnglish"
        Me.lblEnglish.Text = "English"
        Me.Controls.Add(Me.lblEnglish)
        Me.lblFrench.Location = New System.Drawing.Point(280, 104)
        Me.lblFrench.Size = New System.Drawing.Size(100, 20)
        Me.lblFrench.Name = "lblFrench"
        Me.lblFrench.Text = "French"
        Me.Controls.Add(Me.lblFrench)
        Me.lblMasculine.Location = New System.Drawing.Point(16, 128)
        Me.lblMasculine.Size = New System.Drawing.Size(150, 20)
        Me.lblMasculine.Name = "lblMasculine"
        Me.lblMasculine.Text = "Masculine:"
        Me.Controls.Add(Me.lblMasculine)
        Me._txtEnglish_0.Location = New System.Drawing.Point(170, 126)
        Me._txtEnglish_0.Size = New System.Drawing.Size(100, 20)
        Me._txtEnglish_0.Name = "_txtEnglish_0"
        Me.Controls.Add(Me._txtEnglish_0)
        Me._txtFrench_0.Location = New System.Drawing.Point(280, 126)
        Me._txtFrench_0.Size = New System.Drawing.Size(100, 20)
        Me._txtFrench_0.Name = "_txtFrench_0"
        Me.Controls.Add(Me._txtFrench_0)
        Me.lblFeminine.Location = New System.Drawing.Point(16, 152)
        Me.lblFeminine.Size = New System.Drawing.Size(150, 20)
        Me.lblFeminine.Name = "lblFeminine"
        Me.lblFeminine.Text = "Feminine:"
        Me.Controls.Add(Me.lblFeminine)
        Me._txtEnglish_1.Location = New System.Drawing.Point(170, 150)
        Me._txtEnglish_1.Size = New System.Drawing.Size(100, 20)
        Me._txtEnglish_1.Name = "_txtEnglish_1"
        Me.Controls.Add(Me._txtEnglish_1)
        Me._txtFrench_1.Location = New System.Drawing.Point(280, 150)
        Me._txtFrench_1.Size = New System.Drawing.Size(100, 20)
        Me._txtFrench_1.Name = "_txtFrench_1"
        Me.Controls.Add(Me._txtFrench_1)
        Me.lblAndrogynous.Location = New System.Drawing.Point(16, 176)
        Me.lblAndrogynous.Size = New System.Drawing.Size(150, 20)
        Me.lblAndrogynous.Name = "lblAndrogynous"
        Me.lblAndrogynous.Text = "Androgynous:"
        Me.Controls.Add(Me.lblAndrogynous)
        Me._txtEnglish_2.Location = New System.Drawing.Point(170, 174)
        Me._txtEnglish_2.Size = New System.Drawing.Size(100, 20)
        Me._txtEnglish_2.Name = "_txtEnglish_2"
        Me.Controls.Add(Me._txtEnglish_2)
        Me._txtFrench_2.Location = New System.Drawing.Point(280, 174)
        Me._txtFrench_2.Size = New System.Drawing.Size(100, 20)
        Me._txtFrench_2.Name = "_txtFrench_2"
        Me.Controls.Add(Me._txtFrench_2)
        Me.lblNoMatch.Location = New System.Drawing.Point(16, 200)
        Me.lblNoMatch.Size = New System.Drawing.Size(150, 20)
        Me.lblNoMatch.Name = "lblNoMatch"
        Me.lblNoMatch.Text = "No match:"
        Me.Controls.Add(Me.lblNoMatch)
        Me._txtEnglish_3.Location = New System.Drawing.Point(170, 198)
        Me._txtEnglish_3.Size = New System.Drawing.Size(100, 20)
        Me._txtEnglish_3.Name = "_txtEnglish_3"
        Me.Controls.Add(Me._txtEnglish_3)
        Me._txtFrench_3.Location = New System.Drawing.Point(280, 198)
        Me._txtFrench_3.Size = New System.Drawing.Size(100, 20)
        Me._txtFrench_3.Name = "_txtFrench_3"
        Me.Controls.Add(Me._txtFrench_3)
        Me.cmdBack.Location = New System.Drawing.Point(140, 240)
        Me.cmdBack.Size = New System.Drawing.Size(75, 25)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Text = "< Back"
        Me.Controls.Add(Me.cmdBack)
        Me.cmdNext.Location = New System.Drawing.Point(222, 240)
        Me.cmdNext.Size = New System.Drawing.Size(75, 25)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Text = "Next >"
        Me.Controls.Add(Me.cmdNext)
        Me.cmdCancel.Location = New System.Drawing.Point(305, 240)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Text = "Cancel"
        Me.Controls.Add(Me.cmdCancel)
        Me.AcceptButton = Me.cmdNext
        Me.ClientSize = New System.Drawing.Size(400, 280)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "FormGenderize"
        Me.Text = "Job Wizard - Genderize"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
