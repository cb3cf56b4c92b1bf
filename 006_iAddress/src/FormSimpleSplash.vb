''' <summary>
''' Closes when the form, either title label or the X label is clicked, and sets a public flag once
''' closed so outside code can check whether the splash is gone.
''' </summary>
Public Class FormSimpleSplash
    ''' <summary>
    ''' Set to True only by the Closed event and never reset, so it stays True after the first
    ''' close.
    ''' </summary>
    Public isClosed As Boolean = False

    Private Sub AnyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, lblMainTitle.Click, lblCopyright.Click
        Me.Close()
    End Sub

    Private Sub FormSplash_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        isClosed = True
    End Sub

    Private Sub FormSplash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The year comes from the clock at each load, replacing the designer text.
        lblCopyright.Text = Le("©") & Now.ToString("yyyy") & Space(1) & Lt("All Rights Reserved by Flagship Software Ltd.")
    End Sub

    Private Sub LblX_Click(sender As Object, e As EventArgs) Handles lblX.Click
        Me.Close()
    End Sub
End Class
