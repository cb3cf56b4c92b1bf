' Extracts PDFs embedded as byte-array resources into files and opens them in the default viewer.
' The name overload fetches the bytes and hands them to the byte-array overload, which writes a
' new file under the work path and returns its path for ShowPDF.
Option Compare Text

Module modAcrobatStuff


    Public Function GetResourcePDF(ResourceName As String) As String

        ' Directory and extension are dropped, so "docs\Guide.pdf" looks up resource "Guide".
        ResourceName = IO.Path.GetFileNameWithoutExtension(ResourceName)
        Dim oResource = My.Resources.ResourceManager.GetObject(ResourceName)
        ' Missing resources or non-byte-array resources yield an empty string instead.
        If oResource IsNot Nothing AndAlso oResource.GetType() = GetType(Byte()) Then
            Return GetResourcePDF(DirectCast(oResource, Byte()))
        End If
        Return String.Empty

    End Function

    Public Function GetResourcePDF(ResourceArray As Byte()) As String

        Dim PDFFileName As String = GenerateUniqueFileName(GetWorkPath(""), ".pdf")
        System.IO.File.WriteAllBytes(PDFFileName, ResourceArray)
        Return PDFFileName

    End Function

    Public Sub ShowPDF(filename As String)

        Dim thread As Threading.Thread
        Dim threadStart As Threading.ThreadStart

        ' Where no viewer opens PDF files (Mono opens no document by its type), the launch fails;
        ' the file stays written, and the failure must not end the program from this thread.
        threadStart = New Threading.ThreadStart(Sub()
                                                    Try
                                                        Diagnostics.Process.Start(filename)
                                                    Catch ex As System.ComponentModel.Win32Exception
                                                    End Try
                                                End Sub)

        ' An empty name, as from a failed lookup, returns silently without the not-found message.
        If filename <> "" Then
            If IO.File.Exists(filename) = False Then
                MsgBox(Lt("Failed to display pdf.  File does not exist"), MsgBoxStyle.OkOnly, Lt("File Not Found"))
                Exit Sub
            End If
            ' Being a background thread, it won't keep the program running after exit.
            thread = New System.Threading.Thread(threadStart) With {.IsBackground = True}
            thread.Start()
        End If

    End Sub

End Module
