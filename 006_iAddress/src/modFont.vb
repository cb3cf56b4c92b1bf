Imports System.Drawing.Text

Module modFont

    ' Collections that back the returned fonts are kept for the life of the program.
    Private ReadOnly LoadedFontCollections As New List(Of PrivateFontCollection)

    Public Function LoadFontResourceToFont(ByVal fontResource As Byte(), ByVal Size As Integer, ByVal Style As FontStyle) As Font
        Dim pfc As New PrivateFontCollection()
        LoadedFontCollections.Add(pfc)
        ' AddMemoryFont takes a pointer, so the bytes are first copied into unmanaged memory.
        ' The memory stays allocated because the collection reads it while rendering.
        Dim unmanagedPointer As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(fontResource.Length)
        System.Runtime.InteropServices.Marshal.Copy(fontResource, 0, unmanagedPointer, fontResource.Length)
        pfc.AddMemoryFont(unmanagedPointer, fontResource.Length)
        ' Uses the first family in the data; Size is in points.
        Return New Font(pfc.Families(0), Size, Style)
    End Function

End Module
