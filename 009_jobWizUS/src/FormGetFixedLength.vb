' Lets the user pick a fixed record length for a plain-text file, then rewrites that file into a
' new work file with one record per line. GetFixedLength previews the first 1000 characters and
' shows the form modally. It then passes the number left in txtlinenumber to FixFile. Clicking or
' moving the caret in the preview copies the caret offset into that box.
Option Strict Off
Option Explicit On

Friend Class FormGetFixedLength
    Inherits System.Windows.Forms.Form

    Function GetFixedLength(ByRef filename As String) As String

        rtbPreview.LoadFile(filename, System.Windows.Forms.RichTextBoxStreamType.PlainText)
        rtbPreview.Text = Mid(rtbPreview.Text, 1, 1000)
        Me.ShowDialog()
        Return FixFile(filename, CShort(txtlinenumber.Text))

    End Function
    Private Sub CmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
        ' Rejects text that is not numeric or that rounds outside the Short range, because
        ' GetFixedLength converts the box with CShort once the dialog closes.
        If Not IsNumeric(txtlinenumber.Text) OrElse System.Math.Round(CDbl(txtlinenumber.Text), 0) > Short.MaxValue OrElse System.Math.Round(CDbl(txtlinenumber.Text), 0) < Short.MinValue Then
            MsgBox(Lt("Line number must be an integer"), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Lt("Input Error"))
            Exit Sub
        End If
        txtlinenumber.Text = Math.Round(CDbl(txtlinenumber.Text), 0)
        Me.Close()
    End Sub


    Private Sub Jwiz_FormGetFixedLength_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        modInternationalization.UpdateCaptions(Me)
    End Sub

    Private Sub RtbPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rtbPreview.Click
        ' SelectionStart is a zero-based offset, so clicking just after the 80th character gives a
        ' record length of 80.
        txtlinenumber.Text = rtbPreview.SelectionStart
    End Sub
    Private Function FixFile(ByRef filename As String, ByRef num As Short) As String
        'counts number of non space characters to figure out the length of the record
        Dim cnt As Integer
        Dim newname As String
        Dim record As String
        Dim line As String
        Dim outfile As Object
        Dim fs As Object
        Dim fileno As Integer
        cnt = 0
        record = String.Empty
        fs = CreateObject("Scripting.FileSystemObject")
        ' The records go to a uniquely named .txt file in the work path, and its name is returned
        ' to the caller.
        newname = modStandardUtils.GenerateUniqueFileName(modSettings.GetWorkPath(String.Empty), "pjf64", ".txt")
        outfile = fs.CreateTextFile(newname, True)
        fileno = FreeFile()
        FileOpen(fileno, filename, OpenMode.Input)
        Do While Not EOF(fileno)
            While Not EOF(fileno)
                cnt = cnt + 1
                line = InputString(fileno, 1)
                ' A space that would start a record is dropped and the count restarts, so leading
                ' spaces do not count toward the length.
                If Asc(line) = 32 And cnt = 1 Then
                    cnt = 0
                Else
                    record = record + line
                End If
                ' For example, with num 3 the input "AB CDE" gives "AB " trimmed to "AB", then
                ' "CDE". With num 0 or less the whole rest of the file becomes one record.
                If num > 0 Then
                    If cnt >= num Then
                        record = Trim(record)
                        Exit While
                    End If
                End If
            End While
            cnt = 0
            Call outfile.writeline(record)
            record = String.Empty
        Loop
        FileClose(fileno)

        outfile.Close()

        Return newname
    End Function

    Private Sub RtbPreview_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles rtbPreview.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        System.Windows.Forms.Application.DoEvents()

        ' Keeps the length in step when the caret is moved with the keyboard.
        txtlinenumber.Text = rtbPreview.SelectionStart
    End Sub
End Class
