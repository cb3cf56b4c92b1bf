''' <summary>
''' Forwards the user input and output folder calls to gReg, and copies a file into a target folder
''' under a name that does not collide with an existing file. CopyToTempFile returns the new path,
''' an empty string when the source is missing, or an error text when the folder is missing. Copies
''' into the work path are also recorded through WriteWorkPathRecord.
''' </summary>
Friend Module modIAddressSaveCompatible
    Public Function GetUserInputPath() As String
        Return gReg.GetUserInputPath
    End Function

    Public Function GetUserOutputPath() As String
        Return gReg.GetUserOutputPath
    End Function

    Public Sub SaveUserInputPath(userInputPath As String)
        gReg.SaveUserInputPath(userInputPath)
    End Sub

    Public Sub SaveUserOutputPath(userOutputPath As String)
        gReg.SaveUserOutputPath(userOutputPath)
    End Sub

    Public Function CopyToTempFile(oldFile As String, newFileDir As String, newFilename As String, newFileExt As String, clipBOMForTextFiles As Boolean) As String
        Dim newFile As String

        If Not IO.File.Exists(oldFile) Then Return String.Empty
        'set up default values if necessary
        If String.IsNullOrWhiteSpace(newFileExt) Then
            newFileExt = StripButExtension(newFilename)
            newFilename = StripExtension(newFilename)
        End If
        If Not IO.Directory.Exists(newFileDir) Then
            ' Returns a message instead of a path, so callers must tell the two apart.
            Return Lt("ERROR") & Le(": ") & Lt("The directory") & Space(1) & newFileDir & Space(1) & Lt("does not exist")
        End If
        newFile = AddDirSep(newFileDir) & StripExtension(newFilename) & newFileExt
        ' On a name clash, a generated unique name in the same folder replaces the requested one.
        If IO.File.Exists(newFile) Then
            'ensure a totally unique filename
            newFile = GenerateUniqueFileName(newFileDir, newFileExt)
        End If
        If clipBOMForTextFiles Then
            CopyTextFileNoBOM(oldFile, newFile, True)
        Else
            System.IO.File.Copy(oldFile, newFile, True)
        End If
        ' Resets attributes so a read-only source does not yield a read-only copy.
        SetAttr(newFile, FileAttribute.Normal)
        If newFileDir = GetWorkPath(String.Empty) Then
            WriteWorkPathRecord(newFile)
        End If
        Return newFile
    End Function

    Public Sub SaveUserTestingPath(ByRef value As String)
    End Sub

    Public Function GetUserTestingPath() As String
        Return ""
    End Function
End Module
