''' <summary>
''' Keeps string settings as NAME=value lines in one file under the work path. ReadFromINI returns
''' the value of the first line whose text before the first "=" equals NAME, and WriteToINI uses
''' that lookup to choose between rewriting the file and appending a line.
''' </summary>
Module modINI

    Private Const SETTINGS As String = "settingsV5.ini"

    Public Sub WriteToINI(ByRef NAME As String, ByRef value As String)

        Dim workString As String

        Dim workStringList As New List(Of String)

        ' An existing key is rewritten in place on every matching line. A
        ' missing key is appended as a new line.
        workString = ReadFromINI(NAME, Nothing)

        ' Nothing means the file or the key is missing. A key stored with an empty value returns
        ' an empty string, so it is rewritten, not appended.
        If workString IsNot Nothing Then
            'Load in the strings
            Using srdr = New IO.StreamReader(GetWorkPath(SETTINGS))
                While (srdr.Peek <> -1)
                    workString = srdr.ReadLine()

                    If InStr(workString, "=") > 0 AndAlso Mid(workString, 1, InStr(workString, "=") - 1) = NAME Then
                        workStringList.Add(NAME & "=" & value)
                    Else
                        workStringList.Add(workString)
                    End If
                End While
            End Using

            ' The whole file is buffered before this writer truncates it, since the reader has to
            ' be closed first.
            Using swtr = New IO.StreamWriter(GetWorkPath(SETTINGS))
                For Each ln As String In workStringList
                    swtr.WriteLine(ln)
                Next
                swtr.Flush()
                swtr.Close()
            End Using
        Else
            ' Appending creates the file when none exists.
            My.Computer.FileSystem.WriteAllText(GetWorkPath(SETTINGS), NAME & "=" & value & vbCrLf, True)
        End If

    End Sub

    Public Function ReadFromINI(ByRef NAME As String, Optional ByRef defaultValue As String = "") As String

        ' With no settings file the result is defaultValue.
        If Not IO.File.Exists(GetWorkPath(SETTINGS)) Then Return defaultValue

        Dim iniString As String

        Using srdr = New IO.StreamReader(GetWorkPath(SETTINGS))
            While (srdr.Peek <> -1)
                iniString = srdr.ReadLine()
                If InStr(iniString, "=") > 0 AndAlso Mid(iniString, 1, InStr(iniString, "=") - 1) = NAME Then
                    ' Everything after the first "=" is the value. For example, "P=A=B" yields
                    ' "A=B".
                    Return Mid(iniString, InStr(iniString, "=") + 1)
                End If
            End While
        End Using

        Return defaultValue

    End Function

End Module
