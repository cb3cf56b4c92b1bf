''' <summary>
''' Exposes OneCode's Bars and Decode as module-level functions.
''' </summary>
Module Ext
Function OneCodeBars(ByVal source As String) As String
    Return OneCode.Bars(source)
End Function
Function OneCodeDecode(ByVal source As String) As String
    Return OneCode.Decode(source)
End Function
End Module
