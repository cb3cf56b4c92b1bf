' Switches the piece-weight, piece-thickness, max-bundle and max-container text boxes between two
' states based on the variable weight/thickness check box, refreshes captions each time the form
' is shown, and pops up the question-mark tooltip on mouse movement.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class FormSortation2011
    Inherits System.Windows.Forms.Form

    Private Sub CheckVariableState()
        ' A checked box passes False to EnableGreyOutTextBox for all four boxes, and an unchecked
        ' box passes True, so the four always change together.
        If chkVariableWeightThickness.CheckState = CheckState.Checked Then
            EnableGreyOutTextBox(txtPieceWeight, False)
            EnableGreyOutTextBox(txtPieceThickness, False)
            EnableGreyOutTextBox(txtMaxBundle, False)
            EnableGreyOutTextBox(txtMaxContainer, False)
        Else
            EnableGreyOutTextBox(txtPieceWeight, True)
            EnableGreyOutTextBox(txtPieceThickness, True)
            EnableGreyOutTextBox(txtMaxBundle, True)
            EnableGreyOutTextBox(txtMaxContainer, True)
        End If
    End Sub

    Private Sub FormSortation2011_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub
    Private Sub picVariableQuestionMark_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Reuses the text already registered on ToolTip1 for the picture, so the text is set in
        ' one place only.
        ToolTip1.Show(ToolTip1.GetToolTip(picVariableQuestionMark), picVariableQuestionMark)
    End Sub
End Class
