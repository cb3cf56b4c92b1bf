' Serializable set of per-export settings: Boolean switches for which records and extra fields to
' write, sort and ordering choices, and strings for the target file, table, type, delimiter and
' character set. Clone lets one configured instance serve as the starting point for another
' export.
Imports System

<Serializable()>
Public Class ExportOptions

    Public Sub New()


    End Sub
    Public Function Clone() As ExportOptions
        ' MemberwiseClone makes a shallow copy. Every member here is a Boolean or a String, so the
        ' copy shares no mutable state with the original and can be edited for another export
        ' without affecting this one.
        Return DirectCast(Me.MemberwiseClone, ExportOptions)
    End Function
    ''' <summary>
    ''' This is one of only two switches that default to True; the other is exportColumnHeader.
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
    ''' Text settings start as String.Empty rather than Nothing, so callers can test or concatenate
    ''' them without a null check.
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
    ''' <summary>
    ''' Defaults to True, matching exportChooseExport; all other Boolean settings start False.
    ''' </summary>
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




End Class
