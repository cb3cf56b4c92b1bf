' Serializable set of options for an extended export: which record categories to include, which
' fields to write, how to order them, and format details for the output type. Nothing here acts on
' the values. The class only carries state, and each property gets its default when an instance is
' created.
Imports System.Collections.Generic


<Serializable()> Public Class ExtendedExportOptions

    Public Property doExport As Boolean = False
    Public Property fileName As String = ""
    ''' <summary>
    ''' These three have no initializer, so they start as False like the Boolean defaults below.
    ''' </summary>
    Public Property selectQRcodes As Boolean
    Public Property selectQRcodeHit As Boolean
    Public Property selectQRcodeMiss As Boolean

    ''' <summary>
    ''' Only these three record categories are selected by default; every other select flag starts
    ''' False.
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

    Public Property selectedFields As New List(Of String)
    ''' <summary>
    ''' Stored as a Short numeric code that defaults to 0.
    ''' </summary>
    Public Property order As Short = 0
    Public Property orderReverseInBundles As Boolean = False
    Public Property orderByField_FieldName As String = ""
    Public Property orderByField_Ascending As Boolean = False
    Public Property uncodedAtEnd As Boolean = False

    Public Property includeAuditLog As Boolean = False

    Public Property exportType As String = ""

    Public Property accessAppendTable As Boolean = False
    ''' <summary>
    ''' Empty by default; the class does not tie it to accessAppendTable being True.
    ''' </summary>
    Public Property accessAppendTablename As String = ""

    Public Property fixedLengthTemplate As String = ""
    Public Property txtFieldQuotes As Boolean = False
    Public Property txtHeaders As Boolean = False
    Public Property txtSpecifyDelimiter As String = ""
    Public Property accentModeDOS As Boolean = False
    Public Property listorderLeadingZeros As Boolean = False
    Public Property characterSet As String = ""

End Class
