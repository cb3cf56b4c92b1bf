' Serializable bag of SQL export settings, with every property starting off, empty or blank.
Imports System.Collections.Generic

<Serializable()> Public Class ExportSQLOptions
    Public Sub New()

    End Sub

    Public Property doExport As Boolean = False
    Public Property fileName As String = ""
    Public Property doubleQuote As Boolean = False
    ''' <summary>
    ''' Six empty entries exist up front, so indexes 0 to 5 can be read or set without calling Add.
    ''' </summary>
    Public Property mappedFields As New List(Of String)({"", "", "", "", "", ""})
    Public Property uniqueIDFileType As String = ""
    Public Property auditLog As Boolean = False
End Class
