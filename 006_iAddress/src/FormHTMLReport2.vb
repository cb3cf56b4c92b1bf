' Shows an HTML string in a modal window that hosts a web browser control, with a print preview
' button and an optional button that opens a second form modally. RequestReportShow keeps that
' second form in the viewForm field, which the view button handler reads later. Before that form
' opens, CheckOptAll walks its whole control tree and checks each radio button named optAll.
Option Compare Text

Imports System.Windows.Forms

Friend Class FormHTMLReport2
    Inherits System.Windows.Forms.Form

    Dim viewForm As System.Windows.Forms.Form

    Public Function RequestReportShow(ByRef html As String, ByRef title As String, ByRef _viewForm As System.Windows.Forms.Form, Optional ByRef showViewbutton As Boolean = False) As Boolean

        Me.Text = title

        ' The view button appears only when the caller asks for it and also supplies a form to
        ' show.
        Me.cmdView.Visible = showViewbutton And Not _viewForm Is Nothing
        viewForm = _viewForm

        ' With empty HTML nothing is displayed, but True is still returned.
        If html <> "" Then
            ' Navigating to a blank page and pumping messages gives the browser a document to
            ' write the HTML into.
            wwwReport.Navigate(New Uri(Le("about:blank")))
            System.Windows.Forms.Application.DoEvents()
            With wwwReport.Document
                .Write(html)
            End With
            ' Blocks until the form is hidden, which the Yes button does.
            Me.ShowDialog()
        End If

        Return True

    End Function

    Private Sub CmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Me.wwwReport.ShowPrintPreviewDialog()
    End Sub

    Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdView.Click
        If Not viewForm Is Nothing Then
            Call CheckOptAll(viewForm.Controls)
            viewForm.ShowDialog(Me)
        End If
    End Sub

    Private Sub CmdYes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
        Me.Hide()
    End Sub

    Private Sub FormHTMLReport2_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub

    Private Sub CheckOptAll(ByRef controls As Object)

        Dim ctrl As System.Windows.Forms.Control

        ' Under Option Compare Text the name match below ignores case, and the exact type test
        ' skips RadioButton subclasses; a matching button's own children are not searched.
        If Not viewForm Is Nothing Then
            If TypeOf controls Is System.Windows.Forms.Control.ControlCollection Then
                For Each ctrl In CType(controls, System.Windows.Forms.Control.ControlCollection)
                    If ctrl.Name = "optAll" And ctrl.GetType Is GetType(System.Windows.Forms.RadioButton) Then
                        CType(ctrl, System.Windows.Forms.RadioButton).Checked = True
                    Else
                        Call CheckOptAll(ctrl.Controls)
                    End If
                Next ctrl
            End If
        End If

    End Sub

End Class
