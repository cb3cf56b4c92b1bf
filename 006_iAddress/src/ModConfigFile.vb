' Prefixes a bare file name with a given directory, and returns blank input or a path that already
' has a directory part unchanged.
Imports System.IO

Partial Module ModConfigFile

    Public Function addPathIfRequired(ByVal filePath As String, ByVal addPath As String) As String

        If String.IsNullOrWhiteSpace(filePath) Then

            addPathIfRequired = filePath

        Else

            ' A bare name such as "app.cfg" yields an empty directory part, while "conf\app.cfg"
            ' yields "conf".
            Dim file As String = System.IO.Path.GetDirectoryName(filePath)

            If Not String.IsNullOrWhiteSpace(file) Then

                addPathIfRequired = filePath

            Else

                ' Adds a separator only when missing, so on Windows both "C:\data\" and "C:\data"
                ' give "C:\data\app.cfg".
                If addPath.EndsWith(System.IO.Path.DirectorySeparatorChar) Then

                    addPathIfRequired = addPath & filePath

                Else

                    addPathIfRequired = addPath & System.IO.Path.DirectorySeparatorChar & filePath

                End If

            End If

        End If

    End Function

End Module
