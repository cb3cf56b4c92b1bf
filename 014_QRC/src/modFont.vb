Module modFont

  ''' <summary>
  ''' The byte array must hold at least one font, or Families(0) fails; only the first family is
  ''' used, and Size is in points.
  ''' </summary>
  Public Function LoadFontResourceToFont(ByVal fontResource() As Byte,
                                          ByVal Size As Integer,
                                          ByVal Style As System.Drawing.FontStyle) As System.Drawing.Font
    Using pfc As New System.Drawing.Text.PrivateFontCollection()

      Dim fontPntr As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(fontResource.Length)

      ' Copy the font to unmanaged memory.
      System.Runtime.InteropServices.Marshal.Copy(fontResource, 0, fontPntr, fontResource.Length)

      ' We can now release the font from unmanaged memory.
      pfc.AddMemoryFont(fontPntr, fontResource.Length)
      System.Runtime.InteropServices.Marshal.FreeCoTaskMem(fontPntr)

      ' Create the font object.
      Return New System.Drawing.Font(pfc.Families(0), Size, Style)

    End Using
  End Function

End Module
