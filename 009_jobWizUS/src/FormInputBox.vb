''' <summary>
''' Modal text prompt that returns OK or Cancel and passes the typed text back through the ByRef
''' result. InputBox wraps the message to LABELWIDTH pixels, grows the form by any label height
''' beyond LABELHEIGHT, and then shows the dialog. The cancel flag is set to True before each
''' showing and only the OK handler clears it, so closing the form any other way yields Cancel and
''' leaves result untouched.
''' </summary>
Public Class FormInputBox
	
    Private cancel As Boolean
    Private Const LABELWIDTH As Short = 450
    Private Const LABELHEIGHT As Short = 75

    Public Function InputBox(ByRef result As String, ByVal message As String, Optional ByVal title As String = "", Optional ByVal defaultValue As String = "") As System.Windows.Forms.DialogResult

        If title.Length = 0 Then
            title = Application.ProductName
        End If
        Me.Text = title

        SetLabelMessage(lblMessage, message)
        txtValue.Text = defaultValue
        ' This reset is needed on every call so that an OK from an earlier use of the form cannot
        ' carry over.
        cancel = True
        If lblMessage.Height > LABELHEIGHT Then
            ' For example, a label 120 pixels high is 45 over LABELHEIGHT, so the form grows by
            ' 45.
            Me.Height += (lblMessage.Height - LABELHEIGHT)
        End If

        ShowDialog()

        If Not cancel Then
            result = txtValue.Text
            InputBox = System.Windows.Forms.DialogResult.OK
        Else
            InputBox = System.Windows.Forms.DialogResult.Cancel
        End If

    End Function

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' set flag
        cancel = False
        Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub SetLabelMessage(ByRef lbl As Label, ByVal message As String)
        ' Each line of the message is trimmed and measured separately. Any line wider than
        ' LABELWIDTH is wrapped, and every emitted row ends with a newline.
        Dim rows() As String = System.Text.RegularExpressions.Regex.Split(message, Environment.NewLine)
        Dim i As Integer

        lbl.Text = ""
        Using g As Drawing.Graphics = lbl.CreateGraphics
            For i = 0 To rows.Length - 1
                If g.MeasureString(rows(i).Trim, lbl.Font).Width > LABELWIDTH Then
                    SplitString(lbl, g, rows(i).Trim)
                Else
                    lbl.Text &= rows(i).Trim & Environment.NewLine
                End If
            Next
        End Using

    End Sub

    Private Sub SplitString(ByRef lbl As Label, ByRef g As Drawing.Graphics, ByVal text As String)
        Dim current As String = ""
        Dim pos As Integer

        ' Characters are moved one at a time into current. When the width passes LABELWIDTH, the
        ' text is broken at the last space before the newly added character. If there is no such
        ' space, the new character starts the next row.
        While text <> ""
            current &= Strings.Left(text, 1)
            text = text.Substring(1)
            If g.MeasureString(current, lbl.Font).Width > LABELWIDTH Then
                ' Starting at Length - 1 skips the character just added. For "hello worldX", the
                ' space at 6 emits "hello" and keeps "worldX".
                pos = InStrRev(current, " ", current.Length - 1)
                If pos > 0 Then
                    lbl.Text &= Mid(current, 1, pos - 1) & Environment.NewLine
                    current = Strings.Right(current, current.Length - pos)
                Else
                    lbl.Text &= Strings.Left(current, current.Length - 1) & Environment.NewLine
                    current = Strings.Right(current, 1)
                End If
            End If
        End While

        ' Flushes the final partial row, which was never wide enough to trigger a break.
        If current <> "" Then
            lbl.Text &= current & Environment.NewLine
        End If

    End Sub

    Private Sub FormInputBox_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub


End Class
