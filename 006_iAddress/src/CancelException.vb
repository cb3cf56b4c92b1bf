''' <summary>
''' Exception raised to signal a cancellation, carrying a message and optionally the exception that
''' caused it.
''' </summary>
Public Class CancelException
    Inherits ApplicationException
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub 'New 

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub 'New 

End Class 'CancelException
