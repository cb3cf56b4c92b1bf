''' <summary>
''' Holds one job's identifier, name, start date and current state as plain read-write properties,
''' with a shorter constructor that leaves the state as an empty string.
''' </summary>
Public Class RecentJob

    Private _jobID As Integer
    Private _jobName As String
    Private _startDate As Date
    Private _currentState As String

    Public Sub New(_jobID As Integer, _jobName As String, _startDate As Date)

        ' Delegates to the four-argument constructor so that all setup happens in one place.
        Me.New(_jobID, _jobName, _startDate, "")

    End Sub

    Public Sub New(_jobID As Integer, _jobName As String, _startDate As Date, _currectState As String)

        ' The parameters hide the private fields of the same names, so each value is stored
        ' through its property via Me.
        Me.jobID = _jobID
        Me.jobName = _jobName
        Me.startDate = _startDate
        Me.currentState = _currectState

    End Sub


    Public Property jobID As Integer
        Get
            Return _jobID
        End Get
        Set(value As Integer)
            _jobID = value
        End Set
    End Property

    Public Property jobName As String
        Get
            Return _jobName
        End Get
        Set(value As String)
            _jobName = value
        End Set
    End Property
    Public Property startDate As Date
        Get
            Return _startDate
        End Get
        Set(value As Date)
            _startDate = value
        End Set
    End Property

    Public Property currentState As String
        Get
            Return _currentState
        End Get
        Set(value As String)
            _currentState = value
        End Set
    End Property

End Class
