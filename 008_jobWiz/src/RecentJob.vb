''' <summary>
''' Plain record of a job's ID, name, start date and current state; the three-argument constructor
''' chains to the four-argument one with an empty state string.
''' </summary>
Public Class RecentJob

    Public Sub New(_jobID As Integer, _jobName As String, _startDate As DateTime)
        Me.New(_jobID, _jobName, _startDate, "")
    End Sub

    Public Sub New(_jobID As Integer, _jobName As String, _startDate As DateTime, _currectState As String)
        Me.jobID = _jobID
        Me.jobName = _jobName
        Me.startDate = _startDate
        Me.currentState = _currectState
    End Sub

    Public Property jobID As Integer

    Public Property jobName As String

    Public Property startDate As DateTime

    Public Property currentState As String

End Class
