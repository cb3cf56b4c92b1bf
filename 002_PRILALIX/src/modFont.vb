Imports System.Drawing.Text

Module modFont

    'Returns a font built from font data held in a byte array

    ' Collections that back the returned fonts are kept for the life of the program.
    Private ReadOnly LoadedFontCollections As New List(Of PrivateFontCollection)

    Public Function LoadFontResourceToFont(ByVal fontResource() As Byte, ByVal Size As Integer, ByVal Style As FontStyle) As Font

        Dim pfc As PrivateFontCollection = New PrivateFontCollection
        LoadedFontCollections.Add(pfc)
            ' AddMemoryFont takes a pointer to unmanaged memory, so the bytes are copied there
            ' first.
            Dim DataPointer As IntPtr = Runtime.InteropServices.Marshal.AllocCoTaskMem(fontResource.Length)

            Runtime.InteropServices.Marshal.Copy(fontResource, 0, DataPointer, fontResource.Length)

            pfc.AddMemoryFont(DataPointer, fontResource.Length)
            ' The memory stays allocated because the collection reads it while rendering.

            ' Only the first family is used, and Size is in points.
            Return New Drawing.Font(pfc.Families(0), Size, Style)

    End Function


End Module
