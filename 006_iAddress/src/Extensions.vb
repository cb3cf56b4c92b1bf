''' <summary>
''' Main passes a fixed digit string through OneCodeBars, then feeds that result to OneCodeDecode;
''' both Ext functions only forward to OneCode.
''' </summary>
Public Module Test
    Sub Main()
        Dim item As String = Ext.OneCodeBars("00 700 905016001 174945 57325052828")
        Dim itm As String = Ext.OneCodeDecode(item)
    End Sub
End Module

Public Module Ext
    Public Function OneCodeBars(ByVal source As String) As String
        Return OneCode.Bars(source)
    End Function

    Public Function OneCodeDecode(ByVal source As String) As String
        Return OneCode.Decode(source)
    End Function
End Module
