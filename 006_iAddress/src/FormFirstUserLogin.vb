' First-run dialog that shows a translated welcome and export guide, then closes with a
' DialogResult the caller reads to pick the next step: Cancel to back out, OK after an import, or
' Yes to enter company details by hand.
Imports System.IO
Public Class FormFirstUserLogin

    ''' <summary>
    ''' The welcome text is built from separately translated sentences, with blank lines between
    ''' paragraphs and single breaks between the numbered export steps.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblWelcomeMessage.Text = Lt("Welcome to iAddress!") & Environment.NewLine & Environment.NewLine &
            Lt("To get started, please enter your company information on the next screen. This will be used for reports and mailing statements.") & Environment.NewLine & Environment.NewLine &
            Lt("If you're moving from iAddress V4 to V5, you can save time by importing your existing company details by selecting ""Import"".") & Environment.NewLine & Environment.NewLine &
            Lt("To export your settings from iAddress™ v4:") & Environment.NewLine &
            Lt("1. Go to the File menu and select Preferences, then choose Settings.") & Environment.NewLine &
            Lt("2. Click the Export Settings button located in the bottom-left corner of the window.") & Environment.NewLine &
            Lt("This will generate a file that can later be used to import your settings into iAddress™ v5 On your PC.")
    End Sub

    Private Sub BtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        ' OK is set only after importSettings returns, so the caller can tell the import path
        ' apart from the manual one.
        importSettings(Me, True)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        ' Yes rather than OK marks the manual path, which leads to the company details screen.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub FormFirstUserLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
