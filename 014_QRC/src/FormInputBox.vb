' Shows a modal prompt with a wrapped message and a text box, and returns OK with the typed text
' or Cancel. InputBox prepares the form and blocks in ShowDialog; the button handlers record the
' choice in a flag that InputBox reads once the dialog closes. SetLabelMessage and SplitString
' wrap the message to a fixed pixel width.
Imports VB = Microsoft.VisualBasic

Public Class FormInputBox

    ''' <summary>
    ''' Stays True unless OK is clicked, so closing by Cancel or the window's close box both count
    ''' as a cancel.
    ''' </summary>
    Private cancel As Boolean
    Private Const LABELWIDTH As Short = 450, LABELHEIGHT As Short = 75
    ''' <summary>
    ''' Form height captured on the first call, so each later call starts from the same height
    ''' before growing for a long message.
    ''' </summary>
    Private baseHeight As Integer = 0

    ''' <summary>
    ''' result is written only on OK; on Cancel the caller's variable keeps its prior value. An
    ''' empty title falls back to the application's product name.
    ''' </summary>
    Public Function InputBox(ByRef result As String, ByVal message As String, Optional ByVal title As String = "", Optional ByVal defaultValue As String = "") As DialogResult
        Dim Result1 As DialogResult

        If title.Length = 0 Then title = Application.ProductName
        Text = title
        SetLabelMessage(lblMessage, message)
        txtValue.Text = defaultValue
        cancel = True
        If baseHeight = 0 Then baseHeight = Height
        Height = baseHeight
        ' Grows the form by whatever the label exceeds its designed height: a 120-high label adds
        ' 45.
        If lblMessage.Height > LABELHEIGHT Then
            Height = baseHeight + lblMessage.Height - LABELHEIGHT
        End If
        ShowDialog()
        If Not cancel Then
            result = txtValue.Text
            Result1 = System.Windows.Forms.DialogResult.OK
        Else
            Result1 = System.Windows.Forms.DialogResult.Cancel
        End If
        Return Result1

    End Function

    Private Sub CmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        cancel = False
        Close()
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub SetLabelMessage(ByRef lbl As Label, ByVal message As String)
        Dim msg() As String

        Dim i As Integer
        ' Each source line is trimmed, then kept whole if it fits within LABELWIDTH or handed to
        ' SplitString to wrap.
        msg = System.Text.RegularExpressions.Regex.Split(message, Environment.NewLine)
        lbl.Text = ""
        Using g As Graphics = lbl.CreateGraphics
            For i = 0 To msg.Length - 1
                If g.MeasureString(msg(i).Trim, lbl.Font).Width > LABELWIDTH Then
                    SplitString(lbl, g, msg(i).Trim)
                Else
                    lbl.Text += msg(i).Trim & Environment.NewLine
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Adds characters one at a time until the measured width passes LABELWIDTH, then breaks at the
    ''' last space before the character just added. Example: "hello wor" overflowing on "r" finds
    ''' the space at position 6, emits "hello" and carries "wor".
    ''' </summary>
    Private Sub SplitString(ByRef lbl As Label, ByRef g As Graphics, ByVal text As String)
        Dim i As Integer
        Dim s As String = ""
        Dim line As String = ""

        Do While text <> ""
            s &= VB.Left(text, 1)
            text = text.Substring(1)
            If g.MeasureString(s, lbl.Font).Width > LABELWIDTH Then
                i = InStrRev(s, " ", s.Length - 1)
                If i > 0 Then
                    lbl.Text += Mid(s, 1, i - 1) & Environment.NewLine
                    s = VB.Right(s, s.Length - i)
                Else
                    ' With no space to break at, everything but the newest character is emitted
                    ' and that character starts the next line.
                    lbl.Text += Mid(s, 1, s.Length - 1) & Environment.NewLine
                    s = VB.Right(s, 1)
                End If
            End If
        Loop
        ' Flushes the last partial line, which never reached the width limit.
        If s <> "" Then lbl.Text += s & Environment.NewLine
    End Sub

    Private Sub FormInputBox_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdateCaptions(Me)
    End Sub
End Class
