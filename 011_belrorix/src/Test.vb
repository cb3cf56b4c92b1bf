''' <summary>
''' Passes a sample digit string through OneCodeBars, then OneCodeDecode.
''' </summary>
Module Test
Sub Main()
        Dim bb = ext.OneCodeBars("00 700 905016001 174945 57325052828")
        Dim d3 = ext.OneCodeDecode(bb)
End Sub
End Module
