''' <summary>
''' Options for extended export
''' </summary>
<Serializable()>
Public Class ExtendedExportOptions
    ''' <summary>
    ''' A new instance does not export until doExport is set, and its string options start as empty
    ''' strings rather than Nothing.
    ''' </summary>
    Public Property doExport As Boolean = False
    Public Property fileName As String = ""
    ''' <summary>
    ''' These three selections have no initializer, so they take the Boolean default of False, like
    ''' the explicitly initialized flags further down.
    ''' </summary>
    Public Property selectQRcodes As Boolean
    Public Property selectQRcodeHit As Boolean
    Public Property selectQRcodeMiss As Boolean
    ''' <summary>
    ''' Valid, corrected and uncorrectable records are the only selections that start as True, so a
    ''' fresh instance selects exactly those three groups.
    ''' </summary>
    Public Property selectValid As Boolean = True
    Public Property selectCorrected As Boolean = True
    Public Property selectUncorrectable As Boolean = True
    Public Property selectForeign As Boolean = False
    Public Property selectQuestionable As Boolean = False
    Public Property selectNCOAMatches As Boolean = False
    Public Property selectNCOAMatchesIndividual As Boolean = False
    Public Property selectNCOAMatchesFamily As Boolean = False
    Public Property selectNCOAMatchesBusiness As Boolean = False
    Public Property selectNCOANonmatches As Boolean = False
    Public Property selectNCOAUnmatcheables As Boolean = False
    Public Property selectNCOANixies As Boolean = False
    Public Property selectCMA As Boolean = False
    Public Property selectCDL As Boolean = False
    Public Property selectSorted As Boolean = False
    Public Property selectUncoded As Boolean = False
    Public Property selectUncodedCAOnly As Boolean = False

    ''' <summary>
    ''' Starts as an empty list, so callers can add field names without creating the list first.
    ''' </summary>
    Public Property selectedFields As New List(Of String)
    ''' <summary>
    ''' A Short that defaults to 0. This class sets no range for it and gives its values no meaning.
    ''' </summary>
    Public Property order As Short = 0
    Public Property orderReverseInBundles As Boolean = False
    Public Property orderByField_FieldName As String = ""
    Public Property orderByField_Ascending As Boolean = False
    Public Property uncodedAtEnd As Boolean = False
    Public Property includeAuditLog As Boolean = False
    Public Property exportType As String = ""
    Public Property accessAppendTable As Boolean = False
    Public Property accessAppendTablename As String = ""
    Public Property fixedLengthTemplate As String = ""

    Public Property txtFieldQuotes As Boolean = False
    Public Property txtHeaders As Boolean = False
    Public Property txtSpecifyDelimiter As String = ""

    Public Property accentModeDOS As Boolean = False
    Public Property listorderLeadingZeros As Boolean = False
    Public Property characterSet As String = ""

End Class

''' <summary>
''' Options for SQL export
''' </summary>
<Serializable()>
Public Class ExportSQLOptions
    Public Property doExport As Boolean = False
    Public Property fileName As String = ""
    Public Property doubleQuote As Boolean = False
    ''' <summary>
    ''' Starts with six empty-string entries, so indexes 0 through 5 can be read or assigned on a
    ''' new instance before any field is mapped.
    ''' </summary>
    Public Property mappedFields As New List(Of String)({"", "", "", "", "", ""})
    Public Property uniqueIDFileType As String = ""
    Public Property auditLog As Boolean = False


End Class
