''' <summary>
''' Holds the settings for handling duplicate records and the outcome of a duplicate run.
''' DupePriorities takes its priority order, sequential field, sort direction and compare mode from
''' modSettings and its correctValid and frenchEnglish values from modInternationalization. Its
''' other lists start empty and its flags start False. DupeResults carries the error text and record
''' counts of a run. Both classes are serializable and cloneable, and a DupePriorities clone gets
''' its own copies of its three lists.
''' </summary>
<Serializable()> Public Class DupePriorities : Implements ICloneable

    Public Property dupeMergeFilePriorityArray As List(Of Integer)
    Public Property noFiles As Boolean
    Public Property noLengthFields As Boolean

    ' Mergeing
    Public Property priorityOrderArray As List(Of String)
    Public Property lengthFields As List(Of String)
    'correct
    Public Property correctValid As String
    'FRENCH or ENGLISH
    Public Property frenchEnglish As String
    'Sequentially
    Public Property SequentialField As String
    Public Property SequentialAsceDesc As String
    Public Property SequenceTypeOfCompare As CompareMethod


    Public Property isAvailable As Boolean
    Public Sub New()
        isAvailable = False


        priorityOrderArray = New List(Of String)()

        ' Split keeps empty entries and does not trim them, so a setting of "a,,b" gives three
        ' entries with an empty middle one, and an empty setting gives a list holding one empty
        ' string.
        For Each item As String In modSettings.GetDupesPriorityOrder().Split(","c)
            priorityOrderArray.Add(item)
        Next

        SequentialField = modSettings.GetDupesPrioritySequential()
        SequentialAsceDesc = modSettings.GetDupesPrioritySequentialAsceDesc()
        SequenceTypeOfCompare = modSettings.GetDupesPrioritySequentialCompareType()


        correctValid = modInternationalization.Li("V")
        frenchEnglish = modInternationalization.Li("NONE")

        lengthFields = New List(Of String)()


        dupeMergeFilePriorityArray = New List(Of Integer)()
        noFiles = False
        noLengthFields = False
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        ' MemberwiseClone alone would leave both objects sharing the same lists, so the lines
        ' below replace each list with a new one. The strings and the enum can stay shared, and a
        ' list that is Nothing stays Nothing in the copy.
        Dim copy As DupePriorities = CType(MemberwiseClone(), DupePriorities)
        If dupeMergeFilePriorityArray IsNot Nothing Then copy.dupeMergeFilePriorityArray = New List(Of Integer)(dupeMergeFilePriorityArray)
        If priorityOrderArray IsNot Nothing Then copy.priorityOrderArray = New List(Of String)(priorityOrderArray)
        If lengthFields IsNot Nothing Then copy.lengthFields = New List(Of String)(lengthFields)
        Return copy
    End Function
End Class

<Serializable()> Public Class DupeResults : Implements ICloneable

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property
    Private _ErrorMessage As String

    Public ReadOnly Property InitialRecordCount() As Int64
        Get
            Return _InitialRecordCount
        End Get
    End Property
    Private _InitialRecordCount As Int64

    Public Property SubtractionRecords() As Int64
        Get
            Return _SubtractionRecords
        End Get
        Set(value As Int64)
            _SubtractionRecords = value
        End Set
    End Property
    Private _SubtractionRecords As Int64

    Public ReadOnly Property DupeCount() As Int64
        Get
            Return _DupeCount
        End Get
    End Property
    Private _DupeCount As Int64

    Public ReadOnly Property RecordsWithDupes() As Int64
        Get
            Return _RecordsWithDupes
        End Get
    End Property
    Private _RecordsWithDupes As Int64

    Public Property DupesDeleted() As Int64
        Get
            Return _DupesDeleted
        End Get
        Set(value As Int64)
            _DupesDeleted = value
        End Set
    End Property
    Private _DupesDeleted As Int64

    ''' <summary>
    ''' This constructor is the only place that sets ErrorMessage, InitialRecordCount, DupeCount and
    ''' RecordsWithDupes. SubtractionRecords and DupesDeleted can still change later through their
    ''' setters.
    ''' </summary>
    Public Sub New(ByVal errorMessage As String, ByVal paramInitialRecords As Int64, ByVal paramDupesCount As Int64, ByVal paramRecordsWithDupes As Int64, ByVal paramDupesDeleted As Int64, ByVal paramSubtractionRecords As Int64)
        _ErrorMessage = errorMessage
        _InitialRecordCount = paramInitialRecords
        _DupeCount = paramDupesCount
        _RecordsWithDupes = paramRecordsWithDupes
        _DupesDeleted = paramDupesDeleted
        _SubtractionRecords = paramSubtractionRecords
    End Sub

    ''' <summary>
    ''' A null or empty ErrorMessage counts as success, but text made only of spaces counts as
    ''' failure.
    ''' </summary>
    Public Function Success() As Boolean
        If (String.IsNullOrEmpty(Me.ErrorMessage)) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A memberwise copy is enough here, since every field is a string or an Int64.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function
End Class
