''' <summary>
''' Plain data holder for one sort rule: a sort number, handling code, piece type, mail class, entry
''' ZIP and bundle size limits.
''' </summary>
Public Class SortInfo
    Public Property SortNumber As Char = vbNullChar
    Public Property Handling As Integer = 0
    Public Property PieceType As String = String.Empty
    Public Property MailClass As String = String.Empty
    Public Property EntryZip As String = String.Empty
    Public Property BundleMin As Integer = 0
    Public Property BundleMax As Integer = 0
End Class
