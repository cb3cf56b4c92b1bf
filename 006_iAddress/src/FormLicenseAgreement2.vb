' FormLicenseAgreement2: the licence agreement dialog that modStartUp.CheckLicenseAgreementDates
' opens when the account's accepted agreement is older than the current one.
' ReadLicenseAgreement shows the agreement (the text file that ships beside the
' program, when there is one) and returns True only when the user accepts; closing or declining
' returns False, and the check then fails.
Imports System.IO

Public Class FormLicenseAgreement2

    Private Const LICENSE_FILE As String = "LicenseAgreement.txt"
    Private accepted As Boolean

    Public Function ReadLicenseAgreement() As Boolean
        Dim licenseFile As String = Path.Combine(Application.StartupPath, LICENSE_FILE)
        If File.Exists(licenseFile) Then
            txtAgreement.Text = File.ReadAllText(licenseFile)
        Else
            txtAgreement.Text = Lt("The licence agreement has been updated. Please read the current licence agreement before you continue.")
        End If
        accepted = False
        UpdateCaptions(Me)
        ShowDialog()
        Return accepted
    End Function

    Private Sub CmdAccept_Click(sender As Object, e As EventArgs) Handles cmdAccept.Click
        accepted = True
        Close()
    End Sub

    Private Sub CmdDecline_Click(sender As Object, e As EventArgs) Handles cmdDecline.Click
        accepted = False
        Close()
    End Sub
End Class
