' Shows a message, or a message with a Retry choice, in a modal dialog, unless quiet mode is set.
' Both entry points put the text into the rich text box through FormatMessage. FormatMessage
' strips inline colour tags written as "<colour name>text</>" and colours each tagged span. The
' Retry and OK handlers hide the form, which ends ShowDialog. DisplayMessageRetry then reads the
' retry field that the Retry handler may have set.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class FormNCOAinformation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to False at the start of each DisplayMessageRetry call; only the Retry button sets it to
    ''' True.
    ''' </summary>
    Dim retry As Boolean
    Public Function DisplayMessageRetry(ByVal msg As String, ByVal canceled As Boolean) As Boolean
        retry = False
        ' A cancelled run replaces the caller's whole message.
        If canceled Then msg = Lt("Cancelled during processing.")

        ' In quiet mode nothing is shown, so the result stays False.
        If Not modStartUp.iAddSettings.quietMode Then
            cmdRetry.Visible = True
            Dim save_cursor As System.Windows.Forms.Cursor
            save_cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            FormatMessage(msg, rtbMessage)
            ' ShowDialog blocks until CmdOK_Click or CmdRetry_Click hides the form.
            Me.ShowDialog()
            System.Windows.Forms.Cursor.Current = save_cursor
        End If
        Me.Close()
        DisplayMessageRetry = retry
    End Function

    Public Sub DisplayMessage(ByVal msg As String, Optional ByVal canceled As Boolean = False)
        If canceled Then msg = Lt("Cancelled during processing.")


        ' This logs the message even in quiet mode, and after any cancel replacement.
        LogIt(msg, 0, False)

        If Not modStartUp.iAddSettings.quietMode Then
            cmdRetry.Visible = False
            Dim save_cursor As System.Windows.Forms.Cursor
            save_cursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            FormatMessage(msg, rtbMessage)
            Me.ShowDialog()
            System.Windows.Forms.Cursor.Current = save_cursor
        End If
        Me.Close()
    End Sub

    Private Sub FormatMessage(ByRef msg As String, ByRef rtb As System.Windows.Forms.RichTextBox)
        Dim colour() As String
        Dim starts() As Integer
        Dim ends() As Integer
        Dim lt1 As Integer
        Dim Text As String
        Dim Source As String
        Dim iTag As Integer

        Text = ""
        Source = msg
        iTag = -1

        ' Each pass moves the text up to and including one tagged span. iTag grows before the
        ' checks, so the arrays always end with an entry whose length is 0.
        Do
            iTag = iTag + 1
            ReDim Preserve starts(iTag)
            ReDim Preserve ends(iTag)
            ReDim Preserve colour(iTag)
            lt1 = InStr(Source, "<")
            If lt1 = 0 Then
                Text = Text & Source
                Exit Do
            End If
            Text = Text & Mid(Source, 1, lt1 - 1)
            Source = Mid(Source, lt1 + 1)
            lt1 = InStr(Source, ">")
            ' A "<" with no closing ">" or "</>" is kept as plain text with the rest of the message.
            If lt1 = 0 Then
                Text = Text & "<" & Source
                Exit Do
            End If
            colour(iTag) = Mid(Source, 1, lt1 - 1)
            Source = Mid(Source, lt1 + 1)
            ' Len(Text) equals the 0-based RichTextBox index where the coloured span begins.
            starts(iTag) = Len(Text)
            lt1 = InStr(Source, "</>")
            If lt1 = 0 Then
                ' Without a closing "</>", the opening tag is put back as literal text and nothing
                ' is coloured.
                Text = Text & "<" & colour(iTag) & ">" & Source
                colour(iTag) = ""
                Exit Do
            End If
            ' ends holds the span's length, not its end position, because it is used as
            ' SelectionLength. For example, "Error: <light red>file missing</> now" gives start 7,
            ' length 12.
            ends(iTag) = lt1 - 1
            Text = Text & Mid(Source, 1, lt1 - 1)
            Source = Mid(Source, lt1 + 3)
        Loop

        rtb.Text = Text
        ' Trailing or unfinished entries have length 0, so colouring them changes nothing.
        For lt1 = 0 To iTag
            rtb.SelectionStart = starts(lt1)
            rtb.SelectionLength = ends(lt1)
            rtb.SelectionColor = System.Drawing.ColorTranslator.FromOle(GetColour(colour(lt1)))
        Next
    End Sub

    ''' <summary>
    ''' Matching ignores case and surrounding spaces, and unknown or empty names give black. RGB
    ''' returns an OLE colour value, which FromOle converts to a Color.
    ''' </summary>
    Private Function GetColour(ByRef colour As String) As Integer
        Select Case Trim(LCase(colour))
            Case "black" : GetColour = RGB(0, 0, 0)
            Case "light blue" : GetColour = RGB(0, 0, 255)
            Case "cyan" : GetColour = RGB(0, 255, 255)
            Case "light green" : GetColour = RGB(0, 255, 0)
            Case "magenta" : GetColour = RGB(255, 0, 255)
            Case "light red" : GetColour = RGB(255, 0, 0)
            Case "yellow" : GetColour = RGB(255, 255, 0)
            Case "white" : GetColour = RGB(255, 255, 255)
            Case "dark blue" : GetColour = RGB(0, 0, 128)
            Case "aqua" : GetColour = RGB(0, 128, 128)
            Case "dark green" : GetColour = RGB(0, 128, 0)
            Case "purple" : GetColour = RGB(128, 0, 128)
            Case "dark red" : GetColour = RGB(128, 0, 0)
            Case "gold" : GetColour = RGB(128, 128, 0)
            Case "silver" : GetColour = RGB(128, 128, 128)
            Case "grey" : GetColour = RGB(192, 192, 192)
            Case Else : GetColour = RGB(0, 0, 0)
        End Select

    End Function
    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Hide()
    End Sub
    Private Sub CmdRetry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRetry.Click
        retry = True
        Me.Hide()
    End Sub
    Private Sub frmNCOAinformation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub

End Class
