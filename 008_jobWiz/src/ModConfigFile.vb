' Prefixes a bare file name with a directory, returning blank paths and paths that already contain
' a directory part unchanged.
Imports System.IO

Partial Module ModConfigFile

    Public Function addPathIfRequired(filePath As String, addPath As String) As String
        If String.IsNullOrWhiteSpace(filePath) Then
            Return filePath
        End If

        If Not String.IsNullOrWhiteSpace(Path.GetDirectoryName(filePath)) Then
            Return filePath
        End If

        ' Adds a separator only when addPath lacks one, so the result never holds two separators
        ' in a row.
        If addPath.EndsWith(Path.DirectorySeparatorChar) Then
            Return addPath & filePath
        End If

        Return addPath & Path.DirectorySeparatorChar & filePath
    End Function

End Module
