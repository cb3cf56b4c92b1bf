''' <summary>
''' Shows a modal prompt with a text box and returns OK or Cancel along with the typed text.
''' InputBox sets the caption and message, resizes the form and blocks in ShowDialog. The OK handler
''' clears the cancel flag before closing, so any other way of closing reports Cancel and leaves
''' result unchanged. SetLabelMessage and SplitString word-wrap the message lines to LABELWIDTH
''' pixels before display.
''' </summary>
Public Class FormInputBox
    Private cancel As Boolean
    Const LABELWIDTH As Short = 450
    Const LABELHEIGHT As Short = 75
    Public Function InputBox(ByRef result As String, ByVal message As String, Optional ByVal title As String = "", Optional ByVal defaultValue As String = "") As System.Windows.Forms.DialogResult
        If title.Length = 0 Then
            title = Application.ProductName
        End If
        Me.Text = title
        SetLabelMessage(lblMessage, message)
        txtValue.Text = defaultValue
        cancel = True


        ' Grows the form by the label's excess height; for example, a 120-pixel label adds 45.
        If lblMessage.Height > LABELHEIGHT Then
            Me.Height = Me.Height + (lblMessage.Height - LABELHEIGHT)
        End If

        ShowDialog()
        If cancel = False Then
            result = txtValue.Text
            InputBox = Windows.Forms.DialogResult.OK
        Else
            InputBox = Windows.Forms.DialogResult.Cancel
        End If

    End Function

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        cancel = False
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub SetLabelMessage(ByRef lbl As Label, ByVal message As String)
        Dim i As Integer
        ' Each NewLine-separated part is trimmed, and wider parts are handed to SplitString, so
        ' explicit line breaks in the message are kept.
        Dim parts() As String = System.Text.RegularExpressions.Regex.Split(message, System.Environment.NewLine)
        lbl.Text = ""
        Using g As System.Drawing.Graphics = lbl.CreateGraphics
            For i = 0 To parts.Length - 1
                If g.MeasureString(parts(i).Trim, lbl.Font).Width > LABELWIDTH Then
                    SplitString(lbl, g, parts(i).Trim)
                Else
                    lbl.Text += parts(i).Trim + System.Environment.NewLine
                End If
            Next
        End Using

    End Sub

    Private Sub SplitString(ByRef lbl As Label, ByRef g As System.Drawing.Graphics, ByVal text As String)
        Dim tempMessage As String = ""
        Dim i As Integer
        ' Builds the line one character at a time. Once it is too wide, it breaks at the last
        ' space before the newest character: "hello wor" emits "hello" and keeps "wor". With no
        ' such space, the whole overflowing chunk is emitted.
        While text <> ""
            tempMessage += Strings.Left(text, 1)
            text = text.Substring(1)
            If g.MeasureString(tempMessage, lbl.Font).Width > LABELWIDTH Then
                'get last space
                i = InStrRev(tempMessage, " ", tempMessage.Length - 1)
                If i > 0 Then
                    With lbl
                        .Text += Mid(tempMessage, 1, i - 1) + System.Environment.NewLine
                    End With
                    tempMessage = Strings.Right(tempMessage, tempMessage.Length - i)
                Else
                    With lbl
                        .Text += tempMessage + System.Environment.NewLine
                    End With
                    tempMessage = ""
                End If
            End If
        End While
        ' Flushes the final piece, which never reached the width limit.
        If tempMessage <> "" Then
            With lbl
                .Text += tempMessage + System.Environment.NewLine
            End With

        End If

    End Sub

    Private Sub FormInputBox_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub
End Class
