''' <summary>
''' Array helpers that resize through ByRef, replacing the caller's array variable; Add turns a
''' Nothing array into a one-element array.
''' </summary>
Public Module MyExtensions
    <System.Runtime.CompilerServices.Extension()> Public Sub Add(Of T)(ByRef arr As T(), item As T)
        If arr IsNot Nothing Then
            Array.Resize(arr, arr.Length + 1)
            arr(arr.Length - 1) = item
            Return
        End If
        ReDim arr(0)
        arr(0) = item
    End Sub

    <System.Runtime.CompilerServices.Extension()> Public Sub RemoveLast(Of T)(ByRef arr As T())
        ' An empty array stays empty, since Take(-1) yields no elements.
        arr = arr.Take(arr.Length - 1).ToArray()
    End Sub

    <System.Runtime.CompilerServices.Extension()> Public Sub ClearDom(Of T)(ByRef arr As T())
        Array.Clear(arr, 0, arr.Length)
    End Sub
End Module
