' Lets the user pick a fixed record length from a preview of a text file, then rewrites the file
' with each record on its own line. GetFixedLength loads the preview and blocks in ShowDialog.
' Clicking in the preview, or releasing a key in it, copies the caret offset into the length box.
' The Continue handler validates that value and hides the form, which ends the modal wait. FixFile
' then reads the source one character at a time, writes the records to a new uniquely named text
' file in the work folder and returns its path.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FormGetFixedLength
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Shows the first 1000 characters of the file, waits for a record length, then returns the
	''' path of the rewritten copy. Continue only accepts a length that fits in a Short, because
	''' CShort throws above 32767.
	''' </summary>
	Function GetFixedLength(ByVal fileName As String) As String
        rtbPreview.LoadFile(fileName, RichTextBoxStreamType.PlainText)

		'only show part of it to speed up processing
		rtbPreview.Text = Mid(rtbPreview.Text, 1, 1000)
		Me.ShowDialog()
        GetFixedLength = FixFile(fileName, CShort(txtlinenumber.Text))
	End Function

	Private Sub CmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
		If IsNumeric(txtlinenumber.Text) = False OrElse System.Math.Round(CDbl(txtlinenumber.Text), 0) > Short.MaxValue OrElse System.Math.Round(CDbl(txtlinenumber.Text), 0) < Short.MinValue Then
            MsgBox(Lt("Line number must be an integer"), MsgBoxStyle.Critical, Lt("Input Error"))
			Exit Sub
		End If
		' Writes back the rounded value, so the text that GetFixedLength converts with CShort is a
		' whole number; for example, 80.6 becomes 81.
		txtlinenumber.Text = System.Math.Round(CDbl(txtlinenumber.Text), 0)
		Me.Hide()
	End Sub

	Private Sub frmGetFixedLength_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
	End Sub

	Private Sub RtbPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rtbPreview.Click
		' SelectionStart is the zero-based caret offset, so clicking just after the 80th character
		' of the first record puts 80 in the box.
		txtlinenumber.Text = rtbPreview.SelectionStart
	End Sub

	Private Function FixFile(ByRef fileName As String, ByRef num As Short) As String
        Dim linenum As Integer
        Dim ch, tempstr, filepath As String
        Dim fileNumber, fso, textStream As Object
        filepath = ""
        tempstr = ""

        fso = VB.CreateObject("Scripting.FileSystemObject")
        filepath = GenerateUniqueFileName(GetWorkPath(""), "pjf64", ".txt")
        textStream = fso.CreateTextFile(filepath, True)

        fileNumber = FreeFile()
        FileOpen(fileNumber, fileName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        Do Until EOF(fileNumber)
            Do Until EOF(fileNumber)
                linenum = linenum + 1
                ch = InputString(fileNumber, 1)
                ' Counts characters in the current record. A space read while the count is 1
                ' resets the count to 0, so spaces that open a record are dropped and not counted.
                If Asc(ch) = 32 And linenum = 1 Then
                    'Skip leading spaces
                    linenum = 0
                Else
                    tempstr = tempstr & ch
                End If
                ' With num of 5, the input "  ABCDEFGHIJ" gives the lines ABCDE and FGHIJ. With
                ' num zero or negative, the inner loop runs to end of file and everything becomes
                ' one untrimmed line.
                If num > 0 Then
                    If linenum >= num Then
                        tempstr = Trim(tempstr)
                        Exit Do
                    End If
                End If
            Loop 
            linenum = 0
            textStream.writeline(tempstr)
            tempstr = ""
        Loop 
        FileClose(fileNumber)
        textStream.Close()
        Return filepath
    End Function

    Private Sub RtbPreview_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles rtbPreview.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Pending messages are processed before the caret offset is copied into the box, as the
        ' click handler does.
        System.Windows.Forms.Application.DoEvents()
        txtlinenumber.Text = rtbPreview.SelectionStart
    End Sub
End Class
