''' <summary>
''' Holds an account's status counts and details and converts them to and from a flat XML block
''' rooted at NCOA_ACCOUNT. GetXML writes each property as one child tag, passing the two text
''' fields through URLEncode. LoadXML parses such a block and walks it with examine_Node, which
''' hands each leaf element to load_Node. load_Node assigns a property only for children that sit
''' directly under NCOA_ACCOUNT. Tags that are absent leave their property unchanged, so loading
''' into a used instance keeps older values.
''' </summary>
Class NCOAaccount
    Public Property CustomerName As String = ""
    Public Property RecordsRemaining As Integer = 0
    Public Property InfiniteRecords As Boolean = False
    Public Property UnMatchable As Integer = 0
    Public Property ProcessErrors As Integer = 0
    Public Property Matches As Integer = 0
    Public Property Nixies As Integer = 0
    Public Property NonMatches As Integer = 0
    Public Property Details As String = ""
    Public Property ServerError As Boolean = False

    ''' <summary>
    ''' Numbers and the Boolean are joined with &amp; and take VB's default string form, so
    ''' InfiniteRecords is written as "True" or "False".
    ''' </summary>
    Public Function GetXML() As String
        Return "<NCOA_ACCOUNT>" & Environment.NewLine &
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
    End Function

    ''' <summary>
    ''' Returns True whenever the text parses, even if no known tag was found; only an XmlException
    ''' yields False.
    ''' </summary>
    Public Function LoadXML(ByRef xmlString As String) As Boolean
        Try
            Dim xDoc As System.Xml.XmlDocument = New Xml.XmlDocument
            xDoc.LoadXml(xmlString)
            Dim root As System.Xml.XmlElement = xDoc.DocumentElement
            examine_Node(root)
            Return True
        Catch ex As Xml.XmlException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An element with more than one child node is descended into; one with zero or one child node
    ''' is treated as a leaf.
    ''' </summary>
    Private Sub examine_Node(ByRef parentNode As System.Xml.XmlElement)
        For Each node As System.Xml.XmlElement In parentNode.ChildNodes
            If node.ChildNodes.Count > 1 Then
                examine_Node(node)
            Else
                load_Node(node)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Tag names are compared in upper case, so "Matches" and "MATCHES" load alike; unknown tags
    ''' fall to the empty Case Else.
    ''' </summary>
    Private Sub load_Node(ByRef node As System.Xml.XmlElement)
        If UCase(node.ParentNode.Name) = "NCOA_ACCOUNT" Then
            Select Case UCase(node.Name)
                Case "CUSTOMER_NAME"
                    CustomerName = URLDecode(GetNodeValue(node, ""))

                Case "RECORDS_REMAINING"
                    ' Blank or whitespace text gives -1 instead of 0, so an empty count can be
                    ' told apart from a real zero.
                    RecordsRemaining = GetNodeValue(node, -1)

                Case "INFINITE_RECORDS"
                    InfiniteRecords = GetAnyBoolean(GetNodeValue(node, False))

                Case "UNMATCHABLE"
                    UnMatchable = GetNodeValue(node, -1)

                Case "PROCESS_ERRORS"
                    ProcessErrors = GetNodeValue(node, -1)

                Case "MATCHES"
                    Matches = GetNodeValue(node, -1)

                Case "NIXIES"
                    Nixies = GetNodeValue(node, -1)

                Case "NON_MATCHES"
                    NonMatches = GetNodeValue(node, -1)

                Case "DETAILS"
                    Details = URLDecode(GetNodeValue(node, ""))

                Case Else

            End Select
        End If
    End Sub

    ''' <summary>
    ''' The Object result is converted on assignment to the target property. For example,
    ''' "&lt;MATCHES&gt;12&lt;/MATCHES&gt;" returns "12", which becomes 12, while "&lt;MATCHES&gt;
    ''' &lt;/MATCHES&gt;" returns the supplied -1.
    ''' </summary>
    Private Function GetNodeValue(ByRef node As System.Xml.XmlElement, ByRef nullValue As Object) As Object
        If String.IsNullOrWhiteSpace(node.InnerText) Then
            Return nullValue
        Else
            Return node.InnerText
        End If
    End Function

End Class
