''' <summary>
''' Writes a resource that is exactly a Byte() to the path GenerateUniqueFileInTempFolder gives,
''' adds that path to FilesToBeDeleted and returns it; any other input returns an empty string.
''' </summary>
Module modResources
    Public Function GetResourceFile(Resource As Object, ByVal extension As String) As String

        If Resource IsNot Nothing AndAlso Resource.GetType = GetType(Byte()) Then
            Dim tempFilePath As String = GenerateUniqueFileInTempFolder(String.Empty, extension)
            System.IO.File.WriteAllBytes(tempFilePath, CType(Resource, Byte()))
            FilesToBeDeleted.Add(tempFilePath)
            Return tempFilePath
        End If

        Return String.Empty
    End Function
End Module
