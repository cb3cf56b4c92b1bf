Imports System.Drawing.Text

Module modFont

    Public Function LoadFontResourceToFont(ByVal fontResource As Byte(), ByVal Size As Integer, ByVal Style As FontStyle) As Font
        Using pfc As New PrivateFontCollection()
            ' AddMemoryFont takes a pointer, so the bytes are first copied into unmanaged memory.
            Dim unmanagedPointer As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(fontResource.Length)
            System.Runtime.InteropServices.Marshal.Copy(fontResource, 0, unmanagedPointer, fontResource.Length)
            pfc.AddMemoryFont(unmanagedPointer, fontResource.Length)
            System.Runtime.InteropServices.Marshal.FreeCoTaskMem(unmanagedPointer)
            ' Uses the first family in the data; Size is in points.
            Return New Font(pfc.Families(0), Size, Style)
        End Using
    End Function

End Module
