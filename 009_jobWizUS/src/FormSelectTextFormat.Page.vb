Option Strict Off
Option Explicit On
''' <summary>
''' The US wizard's part of FormSelectTextFormat (the form is linked from 008_jobWiz, where it is a
''' dialog). Here it is a page of the wizard's page list (FormOpenFile adds it for text files), so
''' leaving it has to move the page pointer: Next goes on to the job name step, or to the field
''' selection when files are merged; Back returns to the file step. The fixed-length branch opens
''' its next step itself and the cancel and close paths end or repeat the page as on every page.
''' </summary>
Partial Friend Class FormSelectTextFormat

    Private backClicked As Boolean

    Private Sub CmdBack_PageClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        backClicked = True
    End Sub

    Private Sub FormSelectTextFormat_PageClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If globalJwizCancel Then Return
        If backClicked Then
            backClicked = False
            MovePreviousForm()
        ElseIf wizProceed AndAlso Not optFixedLength.Checked Then
            If JobFlow(JobNumber).doMerge Then
                AddNextForm(New FormSelectFields())
            Else
                AddNextForm(New FormJobNameDate())
            End If
            MoveNextForm()
        End If
    End Sub
End Class
