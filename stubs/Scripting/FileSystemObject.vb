' Stand-in for the COM file-system object "Scripting.FileSystemObject" that the code makes with
' CreateObject and calls late-bound: CreateTextFile(...).WriteLine/Close, and GetFolder(...).Files
' with each file's Name, DateLastModified and Delete. The work is done through System.IO.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        ''' <summary>A text file opened for writing (replaced when <paramref name="overwrite"/> is set).</summary>
        Public Function CreateTextFile(fileName As String, Optional overwrite As Boolean = True, Optional unicode As Boolean = False) As TextStream
            If Not overwrite AndAlso IO.File.Exists(fileName) Then Throw New IOException("File already exists: " & fileName)
            Return New TextStream(New StreamWriter(fileName, False, If(unicode, Text.Encoding.Unicode, Text.Encoding.Default)))
        End Function

        Public Function GetFolder(folderPath As String) As Folder
            If Not Directory.Exists(folderPath) Then Throw New DirectoryNotFoundException("Path not found: " & folderPath)
            Return New Folder(folderPath)
        End Function

        Public Function FileExists(fileSpec As String) As Boolean
            Return IO.File.Exists(fileSpec)
        End Function

        Public Function FolderExists(folderSpec As String) As Boolean
            Return Directory.Exists(folderSpec)
        End Function

    End Class

    Public Class TextStream
        Private ReadOnly writer As StreamWriter

        Friend Sub New(writer As StreamWriter)
            Me.writer = writer
        End Sub

        Public Sub WriteLine(Optional text As String = "")
            writer.Write(text & vbCrLf)
        End Sub

        Public Sub Write(text As String)
            writer.Write(text)
        End Sub

        Public Sub Close()
            writer.Close()
        End Sub
    End Class

    Public Class Folder
        Private ReadOnly folderPath As String

        Friend Sub New(folderPath As String)
            Me.folderPath = folderPath
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return folderPath
            End Get
        End Property

        ''' <summary>The folder's files, as they are when this is read.</summary>
        Public ReadOnly Property Files As List(Of File)
            Get
                ' Gives a plain List that is indexed by position, unlike the Scripting Files
                ' collection, whose Item is looked up by file name.
                Return Directory.GetFiles(folderPath).Select(Function(f) New File(f)).ToList()
            End Get
        End Property
    End Class

    Public Class File
        Private ReadOnly filePath As String

        Friend Sub New(filePath As String)
            Me.filePath = filePath
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(filePath)
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return filePath
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return IO.File.GetLastWriteTime(filePath)
            End Get
        End Property

        Public ReadOnly Property Size As Long
            Get
                Return New FileInfo(filePath).Length
            End Get
        End Property

        ''' <summary>Deletes the file; <paramref name="force"/> also deletes a read-only one.</summary>
        Public Sub Delete(Optional force As Boolean = False)
            If force Then IO.File.SetAttributes(filePath, FileAttributes.Normal)
            IO.File.Delete(filePath)
        End Sub
    End Class

End Namespace
