Module modFont

  ' Font collections kept alive for as long as the fonts created from them are in use.
  Private ReadOnly loadedFontCollections As New System.Collections.Generic.List(Of System.Drawing.Text.PrivateFontCollection)

  ''' <summary>
  ''' The byte array must hold at least one font, or Families(0) fails; only the first family is
  ''' used, and Size is in points.
  ''' </summary>
  Public Function LoadFontResourceToFont(ByVal fontResource() As Byte,
                                          ByVal Size As Integer,
                                          ByVal Style As System.Drawing.FontStyle) As System.Drawing.Font
    Dim pfc As New System.Drawing.Text.PrivateFontCollection()
    loadedFontCollections.Add(pfc)

      Dim fontPntr As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(fontResource.Length)

      ' Copy the font to unmanaged memory.
      System.Runtime.InteropServices.Marshal.Copy(fontResource, 0, fontPntr, fontResource.Length)

      ' The font data stays in unmanaged memory while the font is in use.
      pfc.AddMemoryFont(fontPntr, fontResource.Length)

      ' Create the font object.
      Return New System.Drawing.Font(pfc.Families(0), Size, Style)

  End Function

End Module
