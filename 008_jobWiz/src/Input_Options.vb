''' <summary>
''' Bundles a set of input settings as public read-write auto-properties with no validation, so any
''' property left unset keeps its type's default: Nothing, zero, False, or Date.MinValue.
''' </summary>
Public Class Input_Options
    Public Property DatabaseName As String
    Public Property TableName As String
    Public Property LoadFile As String
    Public Property JobName As String
    Public Property Company As String
    Public Property TaxRate As Double
    Public Property MailOnBehalf As String
    Public Property JobDate As Date
    Public Property InputFileType As String
    Public Property CmaOnly As Boolean
    Public Property CdlOnly As Boolean
    Public Property PCTMode As Boolean
End Class
