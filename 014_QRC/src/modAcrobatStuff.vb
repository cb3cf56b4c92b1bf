Module modAcrobatStuff

  Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal HWND As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

  Public Function GetResourcePDF(ByVal ResourceName As String) As String
    ' Only the bare name is the resource key, so "Guide.pdf" looks up "Guide".
    ResourceName = System.IO.Path.GetFileNameWithoutExtension(ResourceName)
    Dim o As Object = My.Resources.ResourceManager.GetObject(ResourceName)
    ' A missing or non-byte resource gives an empty string, which ShowPDF then ignores without a
    ' message.
    If o IsNot Nothing AndAlso o.GetType Is GetType(Byte()) Then
      Return GetResourcePDF(DirectCast(o, Byte()))
    End If
    Return String.Empty
  End Function

  Public Function GetResourcePDF(ByVal ResourceArray As Byte()) As String
    Dim tmppath As String = modSettings.GetWorkPath(String.Empty)
    ' Each call writes a new file, and nothing here deletes it.
    Dim strFilename As String = modStandardUtils.GenerateUniqueFileName(tmppath, ".pdf")
    System.IO.File.WriteAllBytes(strFilename, ResourceArray)
    Return strFilename
  End Function

  Public Sub ShowPDF(ByVal filename As String)

    If filename = "" Then Return
    If System.IO.File.Exists(filename) = False Then
      modGenericError.MsgBox(modInternationalization.Lt("Failed to display pdf.  File does not exist"), MsgBoxStyle.OkOnly, modInternationalization.Lt("File Not Found"))
      Return
    End If

    ' The viewer is started on a background thread, so the caller does not wait and exit is not
    ' held up.
    ' Where no viewer is registered for PDF files (Mono opens no document by its type), the
    ' launch fails; the file stays written, and the failure must not end the program from this
    ' thread.
    Dim t As System.Threading.Thread = New System.Threading.Thread(Sub()
                                                                     Try
                                                                       Process.Start(filename)
                                                                     Catch ex As System.ComponentModel.Win32Exception
                                                                     End Try
                                                                   End Sub)
    t.IsBackground = True
    t.Start()
    Return
  End Sub

End Module
