Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.IO

Friend Class FormGetFixedLength
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns the path of a new file with one record per line; the input file is left unchanged.
	''' </summary>
	Function GetFixedLength(ByVal fileName As String) As String

        Dim ans As Short

        'Display the first 1000 characters.
        'They will select the line number that will be the equivalent
        'of a record.
        'Then make sure we save the file somewhere.

        rtbPreview.LoadFile(fileName, RichTextBoxStreamType.PlainText)
        rtbPreview.Text = VB.Mid(rtbPreview.Text, 1, 1000)

        ShowDialog()

        ' ShowDialog returns once Continue hides the form. The value must fit in a Short.
        ans = CShort(txtlinenumber.Text)
        GetFixedLength = FixFile(fileName, ans) 'pass filename
        Exit Function

    End Function

    Private Sub CmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
        'Check it it is a number, and if not then
        If Not IsNumeric(txtlinenumber.Text) OrElse System.Math.Round(CDbl(txtlinenumber.Text), 0) > Short.MaxValue OrElse System.Math.Round(CDbl(txtlinenumber.Text), 0) < Short.MinValue Then
            MsgBox(Lt("Line number must be an integer"), MsgBoxStyle.Critical, Lt("Input Error"))
            'redisplay.
            Exit Sub
        End If
        'make sure it is rounded for the nearest integer, and
        txtlinenumber.Text = CStr(System.Math.Round(CDbl(txtlinenumber.Text), 0))
        'replace the input with that.
		Hide()
    End Sub
	
	Private Sub frmGetFixedLength_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        UpdateCaptions(Me)
    End Sub
	
	Private Sub RtbPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rtbPreview.Click
		' SelectionStart is zero-based. Clicking just before the first character of the second
		' record gives the record length, e.g. 120 for 120-character records.
		txtlinenumber.Text = CStr(rtbPreview.SelectionStart)
    End Sub

    Private Function FixFile(ByRef fileName As String, ByRef num As Short) As String
        Dim holdBuffer As Integer
        Dim startpos As Integer
        Dim tempChar As String
        Dim tempLine As String
        Dim holdFileName As String 'file name
        Dim fileobject As Object

        holdFileName = ""
        tempLine = ""

        fileobject = CreateObject("Scripting.FileSystemObject")
        holdFileName = modStandardUtils.GenerateUniqueFileName(modSettings.GetWorkPath(String.Empty), "pjf64", ".txt")
        fileobject = fileobject.CreateTextFile(holdFileName, True)

        'Open the input file for Input -
        holdBuffer = FreeFile()
        FileOpen(holdBuffer, fileName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        Do Until EOF(holdBuffer)
            ' Line breaks are read as ordinary characters, so a record can span them. The last
            ' record may be shorter than num.
            Do Until EOF(holdBuffer)
                startpos = startpos + 1 'start of line number
                tempChar = InputString(holdBuffer, 1)

                ' A space that would start a record is dropped and the count reset, so leading
                ' spaces do not count toward the length. With num 5, "  abcdefg" gives "abcde".
                If (Asc(tempChar) = Asc(" ")) And startpos = 1 Then 'if it is the beginningof the line, dont write it
                    startpos = 0
                Else
                    tempLine = tempLine + tempChar 'otherwise save it.
                End If


                ' With num zero or less, the whole file is written as one line.
                If (num > 0) Then
                    If startpos >= num Then
                        tempLine = Trim(tempLine)

                        Exit Do
                    End If
                End If
            Loop


            startpos = 0
            fileobject.writeline(tempLine)
            tempLine = ""
        Loop

        FileClose(holdBuffer)
        fileobject.Close()
        FixFile = holdFileName

    End Function

    Private Sub RtbPreview_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles rtbPreview.KeyUp
        System.Windows.Forms.Application.DoEvents()
        txtlinenumber.Text = CStr(rtbPreview.SelectionStart)
    End Sub
End Class
