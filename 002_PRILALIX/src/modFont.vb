Imports System.Drawing.Text

Module modFont

    'Returns a font built from font data held in a byte array

    Public Function LoadFontResourceToFont(ByVal fontResource() As Byte, ByVal Size As Integer, ByVal Style As FontStyle) As Font

        Using fms As PrivateFontCollection = New PrivateFontCollection
            ' AddMemoryFont takes a pointer to unmanaged memory, so the bytes are copied there
            ' first.
            Dim DataPointer As IntPtr = Runtime.InteropServices.Marshal.AllocCoTaskMem(fontResource.Length)

            Runtime.InteropServices.Marshal.Copy(fontResource, 0, DataPointer, fontResource.Length)

            fms.AddMemoryFont(DataPointer, fontResource.Length)
            Runtime.InteropServices.Marshal.FreeCoTaskMem(DataPointer)

            ' Only the first family is used, and Size is in points.
            Return New Drawing.Font(fms.Families(0), Size, Style)

        End Using

    End Function


End Module
