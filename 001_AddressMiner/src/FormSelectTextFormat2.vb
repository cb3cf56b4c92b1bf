Option Compare Text
Option Explicit On

Imports System.IO

''' <summary>
''' Asks how a text input file is laid out before it is opened (modImport.GetDatabase_Text): the
''' field delimiter, or fixed length (FormFixedLength2), and whether the first line is a header.
''' The choice is written to schema.ini beside the file and kept in job.txtFileType.
''' </summary>
Friend Class FormSelectTextFormat2
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbDelimiter As New ComboBox
    Friend WithEvents chkHeader As New CheckBox
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button
    Private ReadOnly lblDelimiter As New Label

    Private characterSet As String = "1252"

    ' Shown text and the delimiter it stands for; "" is fixed length.
    Private ReadOnly delimiters As String()() = {
        New String() {"Comma (,)", ","},
        New String() {"Tab", vbTab},
        New String() {"Semicolon (;)", ";"},
        New String() {"Pipe (|)", "|"},
        New String() {"Fixed Length", ""}}

    Public Sub New()
        MyBase.New()
        Me.Text = Lt("Select Text Format")
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(300, 130)

        lblDelimiter.Text = Lt("Field delimiter") & ":"
        lblDelimiter.SetBounds(12, 15, 100, 20)
        cmbDelimiter.DropDownStyle = ComboBoxStyle.DropDownList
        cmbDelimiter.SetBounds(120, 12, 165, 21)
        For Each d As String() In delimiters
            cmbDelimiter.Items.Add(Lt(d(0)))
        Next
        cmbDelimiter.SelectedIndex = 0
        chkHeader.Text = Lt("First line holds the field names")
        chkHeader.SetBounds(12, 45, 270, 20)
        cmdOK.Text = Lt("OK")
        cmdOK.SetBounds(120, 90, 75, 25)
        cmdCancel.Text = Lt("Cancel")
        cmdCancel.SetBounds(210, 90, 75, 25)
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
        Me.Controls.AddRange(New Control() {lblDelimiter, cmbDelimiter, chkHeader, cmdOK, cmdCancel})
    End Sub

    Public Sub SetCharacterSet(ByVal charSet As String)
        characterSet = charSet
    End Sub

    ''' <summary>
    ''' True when the first line has no digit in it while the second line has one, as a line of
    ''' field names above address records does.
    ''' </summary>
    Public Function GuessHeader(ByVal fileName As String, ByVal charSet As String) As Boolean
        Try
            Using sr As New StreamReader(fileName, System.Text.Encoding.GetEncoding(GetAnyInteger(charSet, 1252)))
                Dim line1 As String = sr.ReadLine()
                Dim line2 As String = sr.ReadLine()
                If line1 Is Nothing OrElse line2 Is Nothing Then Return False
                Return Not line1.Any(AddressOf Char.IsDigit) AndAlso line2.Any(AddressOf Char.IsDigit)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the dialog with the guessed header; on OK writes the schema for the file and sets
    ''' job.txtFileType ("Delimited(x)" or "FixedLength") and job.hasHeader. False on cancel.
    ''' </summary>
    Public Function DoSelectTextFormat(ByRef file As AMFile, ByRef job As AutoJob, ByVal charSet As String) As Boolean
        characterSet = charSet
        chkHeader.Checked = job.hasHeader
        If Me.ShowDialog() <> DialogResult.OK Then Return False

        Dim delim As String = delimiters(cmbDelimiter.SelectedIndex)(1)
        job.hasHeader = chkHeader.Checked
        job.characterSet = characterSet
        If delim = "" Then
            Using f As New FormFixedLength2
                If f.DoFixedLength(Me, file.fileName, file.filepath, job.hasHeader, characterSet) <> DialogResult.OK Then Return False
            End Using
            job.txtFileType = Le("FixedLength")
        Else
            CreateSpecifySchema(file.fileName, file.filepath, job.hasHeader, delim, True, characterSet, DOUBLE_QUOTE)
            job.txtFileType = "Delimited(" & delim & ")"
        End If
        Return True
    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
