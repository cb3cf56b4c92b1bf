' FormSelectTextFormat2: the layout question that modImport.GetTextFileFormat asks before an
' interactive import of a text file. The user picks the field delimiter (or fixed length,
' FormFixedLength2) and whether the first line holds the field names; the choice is set on the
' file's InputFileOptions and written to schema.ini beside the file, as the automation does it for a
' configured delimiter (modAutomate.CA_Auto_InputFile): fields as text, CreateTabSchema for tab,
' CreateSpecifySchema for the others.
Imports System.IO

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
        Me.Name = "FormSelectTextFormat2"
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
        If Not String.IsNullOrWhiteSpace(charSet) Then characterSet = charSet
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
    ''' Shows the question with the guessed header; on OK sets the delimiter, header and character
    ''' set on inFileOption and writes the schema. False when the user cancels.
    ''' </summary>
    Public Function DoSelectTextFormat(ByRef inFileOption As InputFileOptions, ByVal header As Boolean, ByVal charSet As String) As Boolean
        SetCharacterSet(charSet)
        chkHeader.Checked = header
        If Me.ShowDialog() <> DialogResult.OK Then Return False

        Dim delim As String = delimiters(cmbDelimiter.SelectedIndex)(1)
        Dim fileName As String = Path.GetFileName(inFileOption.InputFile)
        Dim filePath As String = Path.GetDirectoryName(inFileOption.InputFile)
        With inFileOption
            .isHeaderRow = chkHeader.Checked
            .characterSet = characterSet
            .tabDelimited = False
            .csvDelimited = False
            .specifyDelimiter = String.Empty
            If delim = "" Then
                Using f As New FormFixedLength2
                    Return f.DoFixedLength(Me, inFileOption, fileName, filePath, .isHeaderRow, characterSet) = DialogResult.OK
                End Using
            End If
            If Not .allFieldsAsTextSetInConfig Then .allFieldsAsText = True
            If delim = vbTab Then
                .tabDelimited = True
                CreateTabSchema(fileName, filePath, .isHeaderRow, .allFieldsAsText, .characterSet, .textDelimiter)
            Else
                If delim = "," Then .csvDelimited = True Else .specifyDelimiter = delim
                CreateSpecifySchema(fileName, filePath, .isHeaderRow, delim, .allFieldsAsText, .characterSet, .textDelimiter)
            End If
        End With
        Return True
    End Function

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
