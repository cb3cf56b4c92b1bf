''' <summary>
''' Holds the settings that drive an automated export. AutomationExportOptions sets two on/off
''' switches and groups three lists of ExportOptions, plus extended options, SQL options and a
''' report string. ExportOptions is a flat set of Boolean flags and String settings, each with a
''' default value. Clone copies a whole ExportOptions object. Both classes are marked Serializable,
''' so an instance can be stored and restored as one object graph.
''' </summary>
<Serializable>
Public Class AutomationExportOptions
    ''' <summary>
    ''' Both switches default to False, so a newly built instance requests no export until a caller
    ''' turns one on.
    ''' </summary>
    Public Property DoExport As Boolean = False
    Public Property DoNormalExport As Boolean = False

    ''' <summary>
    ''' Each list is created when the object is built, so on a new instance it is never Nothing and
    ''' items can be added without a null check.
    ''' </summary>
    Public Property RegularExport As New List(Of ExportOptions)
    Public Property DupeExport As New List(Of ExportOptions)
    Public Property CommonExport As New List(Of ExportOptions)
    Public Property ExtendedExport As New ExtendedExportOptions
    Public Property SqlExport As New ExportSQLOptions
    Public Property RptExport As String = String.Empty

End Class
''' <summary>
''' The outer class holds lists of this type, and binary serialization of that object needs every
''' type it contains to be serializable too.
''' </summary>
<Serializable>
Public Class ExportOptions
    ''' <summary>
    ''' This flag and exportColumnHeader are the only Boolean properties here that default to True.
    ''' </summary>
    Public Property exportChooseExport As Boolean = True
    Public Property exportUncodedAddress As Boolean = False
    Public Property exportUncorrectable As Boolean = False

    Public Property exportForeign As Boolean = False
    Public Property exportQuestionable As Boolean = False
    Public Property exportExtraControlFields As Boolean = False
    Public Property exportiAddressInternal As Boolean = False

    Public Property exportAddCorrectionFields As Boolean = False
    Public Property exportAddOriginal As Boolean = False
    Public Property exportAddAddressComponents As Boolean = False
    Public Property exportAddStatus As Boolean = False
    Public Property exportIncludeAllFields As Boolean = False
    Public Property exportLeadingZeros As Boolean = False
    Public Property exportOnlySortedRecords As Boolean = False
    Public Property exportUnsortedAtEnd As Boolean = False
    Public Property exportReverseSortOrder As Boolean = False
    Public Property exportCorrectedAddress As Boolean = False
    Public Property exportValidAddress As Boolean = False
    Public Property exportOriginalOrder As Boolean = False
    Public Property exportBundleReverseOrder As Boolean = False
    Public Property exportCanadian As Boolean = False
    Public Property exportAmerican As Boolean = False
    Public Property exportSurroundWithQuotes As Boolean = False
    Public Property exportAsDuplicates As Boolean = False
    ''' <summary>
    ''' String settings start as String.Empty rather than Nothing, so string methods can be called
    ''' on them without a null check.
    ''' </summary>
    Public Property exportTemplate As String = String.Empty
    Public Property exportSpecifyDelimiter As String = String.Empty
    Public Property exportFile As String = String.Empty
    Public Property exportTable As String = String.Empty
    Public Property exportFileType As String = String.Empty
    Public Property FileTooLong As Boolean = False
    Public Property TempXLS As String = String.Empty
    Public Property exportFileOriginalLocationEntered As String = String.Empty

    Public Property exportSpecifiedFields As String = String.Empty
    Public Property exportExtraControlFieldsList As String = String.Empty
    Public Property exportColumnHeader As Boolean = True
    Public Property exportCharacterSet As String = String.Empty
    Public Property US_Force_Tray_Order As Boolean = False
    Public Property AddAccessTable As String = String.Empty

    Public Property ExportCertificationExport As Boolean = False
    Public Property ExportAuditLog As Boolean = False
    Public Property ExportAuditTable As String = String.Empty

    Public Property ExportPurgedCMA As Boolean = False
    Public Property ExportPurgedCDL As Boolean = False
    Public Property ExportPurgedNixie As Boolean = False
    Public Property UseImportedFieldNames As Boolean = False

    ''' <summary>
    ''' All properties are Boolean or String, so the memberwise copy is effectively independent:
    ''' Booleans are copied by value, and shared strings cannot be changed.
    ''' </summary>
    Public Function Clone() As ExportOptions
        ' If you want, you can separate the shallow clone and the function that
        ' calls it and uses its result.
        Return CType(MemberwiseClone(), ExportOptions)
    End Function
    ''' <summary>
    ''' The body is empty because every default comes from the property initializers, which run as
    ''' part of construction.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
