''' <summary>
''' Holds three strings passed to the constructor and an IsInserted flag that always starts False.
''' </summary>
Public Class UpdateLineResult

    Property NCOA As String
    Property DNM As String

    Property MVUP As String

    Property IsInserted As Boolean

    Public Sub New(NCOA As String, DNM As String, MVUP As String)
        Me.NCOA = NCOA
        Me.DNM = DNM
        Me.MVUP = MVUP
        Me.IsInserted = False
    End Sub
End Class
