' Shows a modal prompt with a word-wrapped message and a text field, and returns OK with the typed
' text or Cancel. InputBox fills the label through SetLabelMessage, which hands any line wider
' than LABELWIDTH pixels to SplitString, then grows the form by the label's extra height before
' ShowDialog.
Option Compare Text

Public Class FormInputBox
  Private cancel As Boolean

  Private Const LABELWIDTH As Short = 450
  Private Const LABELHEIGHT As Short = 75

  Public Function InputBox(ByRef result As String, ByVal message As String, Optional ByVal title As String = "", Optional ByVal defaultValue As String = "") As DialogResult
    If title.Length = 0 Then
      title = Application.ProductName
    End If

    Me.Text = title
    SetLabelMessage(lblMessage, message)

    txtValue.Text = defaultValue
    ' Only the OK button clears this flag, so closing the dialog any other way reports Cancel and
    ' leaves result unchanged.
    cancel = True

    If lblMessage.Height > LABELHEIGHT Then
      ' A label 120 high, for example, adds 45 to the form height.
      Me.Height = Me.Height + (lblMessage.Height - LABELHEIGHT)
    End If

    ShowDialog()

    If cancel = False Then
      result = txtValue.Text
      Return Windows.Forms.DialogResult.OK
    Else
      Return Windows.Forms.DialogResult.Cancel
    End If
  End Function

  Private Sub CmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
    cancel = False
    Me.Close()
  End Sub

  Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    Me.Close()
  End Sub

  Private Sub SetLabelMessage(ByRef lbl As Label, ByVal message As String)
    Dim arrText As String()
    Dim strTemp As String, ix As Integer

    arrText = System.Text.RegularExpressions.Regex.Split(message, System.Environment.NewLine)

    lbl.Text = ""
    Using g As Graphics = lbl.CreateGraphics()
      For ix = 0 To arrText.Length - 1
        strTemp = arrText(ix)
        ' Each line is trimmed and gets a trailing CRLF, the last line included.
        If g.MeasureString(strTemp.Trim(), lbl.Font).Width > LABELWIDTH Then
          SplitString(lbl, g, strTemp.Trim())
        Else
          lbl.Text += strTemp.Trim() & vbCrLf
        End If
      Next
    End Using
  End Sub

  Private Sub SplitString(ByRef lbl As Label, ByRef g As Graphics, ByVal text As String)
    Dim buffer As String = ""
    Dim lastSpace As Integer

    Do Until text = ""
      buffer = buffer & Strings.Left(text, 1)
      text = text.Substring(1)

      If g.MeasureString(buffer, lbl.Font).Width > LABELWIDTH Then
        ' The search stops before the newest character. For buffer "ab cd" overflowing at "d",
        ' lastSpace is 3, so "ab" is emitted and "cd" is kept.
        lastSpace = InStrRev(buffer, " ", buffer.Length - 1, vbTextCompare)
        If lastSpace < 1 Then
          ' With no space to break at, the overflowing character starts the next line.
          lbl.Text += Mid(buffer, 1, buffer.Length - 1) & vbCrLf
          buffer = Strings.Right(buffer, 1)
        Else
          lbl.Text += Mid(buffer, 1, lastSpace - 1) & vbCrLf
          buffer = Strings.Right(buffer, buffer.Length - lastSpace)
        End If
      End If
    Loop

    ' Label the remaining text.
    If buffer <> "" Then
      lbl.Text += buffer & vbCrLf
    End If
  End Sub

  Private Sub FormInputBox_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    UpdateCaptions(Me)
  End Sub
End Class
