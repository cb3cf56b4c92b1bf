' Holds settings for an NCOA move-update run and the account summary tied to it. MoveUpdateOptions
' is a serializable set of properties with defaults, and it has no logic of its own. NCOAaccount
' writes its counters to a fixed XML string with GetXML. LoadXML reads such a string back: it
' parses the text, examine_Node walks the elements, and load_Node assigns each leaf element
' through GetNodeValue. Option Compare Text makes string comparisons, including Select Case,
' case-insensitive.
Option Compare Text

Imports System.Xml

''' <summary>
''' Every property starts with the default on its line, except NcoaCompanyName, which has no
''' initializer and so starts as Nothing.
''' </summary>
<Serializable>
Public Class MoveUpdateOptions
    'updated 5.8.8
    Public Property NcoaDoNcoa As Boolean = False
    Public Property NcoaDoNcoaTest As Boolean = False
    Public Property NcoaForceTous As Boolean = False
    Public Property NcoaServerOverride As String = String.Empty
    Public Property NcoaApplyMatches As Boolean = False
    Public Property NcoaPurgeNixies As Boolean = False
    Public Property NcoaEstatePurge As Boolean = False
    Public Property NcoaReturnAll As Boolean = False
    Public Property NcoaEndUserCustomer As String = String.Empty
    Public Property NcoaEndUserTous As String = String.Empty
    Public Property NcoaServiceProviderTous As String = String.Empty
    Public Property NcoaReportDateTime As Boolean = False
    Public Property NcoaRunCassFirst As Boolean = False
    Public Property NcoaUSCustomerName As String = String.Empty
    Public Property NcoaUSPAFID As String = String.Empty
    Public Property NcoaMatchIndividual As Boolean = False
    Public Property NcoaMatchFamily As Boolean = False
    Public Property NcoaMatchBusiness As Boolean = False
    Public Property NcoaFieldsCombined As Boolean = False
    Public Property NcoaCombinedText As String = String.Empty
    Public Property NcoaFirstName As String = String.Empty
    Public Property NcoaMiddleName As String = String.Empty
    Public Property NcoaLastName As String = String.Empty
    Public Property NcoaNameSuffix As String = String.Empty
    Public Property NcoaCompanyName As String
    Public Property NcoaPrintTransactionReport As Integer = 0    ' ='T'/'F'/'0'/'1'
    Public Property NcoaPrintPrinterName As String = String.Empty
    Public Property NcoaPrintBinNumber As Short = 0
    Public Property NcoaPrintTransactionFilename As String = String.Empty
    Public Property NcoaExportWhichExport As Short = 0          ' <-now this = Export Transaction File in StandardFilesPanel
    Public Property NcoaExportNCOAvalues As Boolean = False    ' <-now this is "Include NCOA Values" in Export Transaction File Panel
    Public Property NcoaExportORIGvalues As Boolean = False    ' <-now this is "Include ORIG Values" in Export Transaction File Panel
    Public Property NcoaExportCORRvalues As Boolean = False    ' <-now this is "Include CORR Values" in Export Transaction File Panel
    Public Property NcoaExportCMAvalues As Boolean = False     ' <-now this is "Include CMA/CDL Values" in Export Transaction File Panel
    Public Property NcoaExportFilename As String = String.Empty
    Public Property NcoaExportType As String = String.Empty                 ' ='W'/'X'/'D'/'F'/F'L'
    Public Property NcoaExportHeaderRow As Boolean = False
    Public Property NcoaExportQuotes As Boolean = False
    Public Property NcoaExportDelimiter As String = String.Empty         ' ='T'ab/'C'omma/'S'emi-colon/'P'ipe/'O'ther
    Public Property NcoaExportFixedLengthTemplate As String = String.Empty
    Public Property NcoaRunCMA As Boolean = False
    Public Property NcoaPurgeCMA As Boolean = False
    Public Property NcoaCMAMatch As Short = 0         ' ="B"est/"F"irm-Only/"L"egal
    Public Property NcoaOnlyCMA As Boolean = False    ' (this is NCOALite command)
    Public Property NcoaRunCDL As Boolean = False
    Public Property NcoaPurgeCDL As Boolean = False
    Public Property NcoaOnlyCDL As Boolean = False
End Class

''' <summary>
''' ServerError is set only by the constructor here; GetXML does not write it and load_Node does not
''' read it.
''' </summary>
Friend Class NCOAaccount
    Public Property CustomerName As String
    Public Property RecordsRemaining As Integer
    Public Property InfiniteRecords As Boolean
    Public Property UnMatchable As Integer
    Public Property ProcessErrors As Integer
    Public Property Matches As Integer
    Public Property Nixies As Integer
    Public Property NonMatches As Integer
    Public Property Details As String
    Public Property ServerError As Boolean

    ''' <summary>
    ''' LoadXML overwrites only the fields whose elements it finds, so these values remain for any
    ''' element that is absent.
    ''' </summary>
    Public Sub New()
        CustomerName = ""
        RecordsRemaining = 0
        InfiniteRecords = False
        UnMatchable = 0
        ProcessErrors = 0
        Matches = 0
        Nixies = 0
        NonMatches = 0
        Details = ""
        ServerError = False
    End Sub

    ''' <summary>
    ''' Numbers and the Boolean are turned into text by VB string conversion, so RecordsRemaining 25
    ''' gives &lt;RECORDS_REMAINING&gt;25&lt;/RECORDS_REMAINING&gt; and InfiniteRecords gives True
    ''' or False. Only the two free-text fields go through URLEncode, which load_Node reverses with
    ''' URLDecode.
    ''' </summary>
    Public Function GetXML() As String
        Dim xml As String = "<NCOA_ACCOUNT>" & Environment.NewLine &
            "<CUSTOMER_NAME>" & URLEncode(CustomerName) & "</CUSTOMER_NAME>" & Environment.NewLine &
            "<RECORDS_REMAINING>" & RecordsRemaining & "</RECORDS_REMAINING>" & Environment.NewLine &
            "<INFINITE_RECORDS>" & InfiniteRecords & "</INFINITE_RECORDS>" & Environment.NewLine &
            "<UNMATCHABLE>" & UnMatchable & "</UNMATCHABLE>" & Environment.NewLine &
            "<PROCESS_ERRORS>" & ProcessErrors & "</PROCESS_ERRORS>" & Environment.NewLine &
            "<MATCHES>" & Matches & "</MATCHES>" & Environment.NewLine &
            "<NIXIES>" & Nixies & "</NIXIES>" & Environment.NewLine &
            "<NON_MATCHES>" & NonMatches & "</NON_MATCHES>" & Environment.NewLine &
            "<DETAILS>" & URLEncode(Details) & "</DETAILS>" & Environment.NewLine &
            "</NCOA_ACCOUNT>"
        Return xml
    End Function

    ''' <summary>
    ''' Only XmlException gives False. Other exceptions propagate to the caller, such as a failed
    ''' CInt on non-numeric text inside a counter element. The result is True even when no
    ''' NCOA_ACCOUNT element exists, because load_Node then assigns nothing.
    ''' </summary>
    Public Function LoadXML(ByRef xmlString As String) As Boolean
        Dim result As Boolean
        Try
            Dim doc As New XmlDocument()
            doc.LoadXml(xmlString)
            Dim root As XmlElement = doc.DocumentElement
            ' XmlDocument drops whitespace-only text by default, so the line breaks GetXML places
            ' between tags do not become child nodes here.
            examine_Node(root)
            result = True
        Catch ex As XmlException
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' An element with more than one child node is treated as a container and walked recursively.
    ''' An element with zero or one child node, such as an empty tag or a single text node, is
    ''' treated as a value. Because of this, NCOA_ACCOUNT is still found if it is nested inside a
    ''' wrapper root.
    ''' </summary>
    Private Sub examine_Node(ByRef parentNode As XmlElement)
        Dim childNode As XmlElement
        For Each childNode In parentNode.ChildNodes
            If childNode.ChildNodes.Count > 1 Then
                examine_Node(childNode)
            Else
                load_Node(childNode)
            End If
        Next
    End Sub

    Private Sub load_Node(ByRef node As XmlElement)
        ' Only direct children of NCOA_ACCOUNT are assigned, so tags with the same names elsewhere
        ' are ignored. Element names that do not match any case are skipped.
        If UCase(node.ParentNode.Name) = "NCOA_ACCOUNT" Then
            Select Case UCase(node.Name)
                Case "CUSTOMER_NAME"
                    CustomerName = URLDecode(CStr(GetNodeValue(node, "")))
                Case "RECORDS_REMAINING"
                    ' A blank counter element yields -1, which sets it apart from a real 0. For
                    ' example, "<MATCHES>7</MATCHES>" gives 7.
                    RecordsRemaining = CInt(GetNodeValue(node, -1))
                Case "INFINITE_RECORDS"
                    ' A blank element passes False to GetAnyBoolean. Otherwise the raw text, such
                    ' as "True", is passed.
                    InfiniteRecords = CBool(GetAnyBoolean(GetNodeValue(node, False)))
                Case "UNMATCHABLE"
                    UnMatchable = CInt(GetNodeValue(node, -1))
                Case "PROCESS_ERRORS"
                    ProcessErrors = CInt(GetNodeValue(node, -1))
                Case "MATCHES"
                    Matches = CInt(GetNodeValue(node, -1))
                Case "NIXIES"
                    Nixies = CInt(GetNodeValue(node, -1))
                Case "NON_MATCHES"
                    NonMatches = CInt(GetNodeValue(node, -1))
                Case "DETAILS"
                    Details = URLDecode(CStr(GetNodeValue(node, "")))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the element's InnerText, or the supplied fallback when the text is empty or only
    ''' whitespace. For example, "&lt;NIXIES&gt; &lt;/NIXIES&gt;" returns -1 from load_Node's call.
    ''' </summary>
    Private Function GetNodeValue(ByRef node As XmlElement, ByRef nullValue As Object) As Object
        Dim result As Object
        If String.IsNullOrWhiteSpace(node.InnerText) Then
            result = nullValue
        Else
            result = node.InnerText
        End If
        Return result
    End Function
End Class
