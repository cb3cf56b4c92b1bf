' Reads an XML job description into an Input_Options instance, the current JobFlow entry and
' several module-level flags. Input_From_Xml parses the string and passes the root element to
' Examine_Node. Examine_Node walks the elements recursively, going down into elements with more
' than one child node and sending the others to Load_Node. Load_Node maps leaf elements whose
' parent is named MAIN onto fields, using GetNodeValue to supply defaults for blank text. Because
' results are written under JobFlow(JobNumber), JobNumber must select an existing entry before the
' call.
Imports System.Xml

Module JWiz_modXMLInput
    ''' <summary>
    ''' Returns False only when LoadXml rejects the string, which happens before any state is
    ''' touched. Exceptions of other types raised while loading values are not caught here and reach
    ''' the caller.
    ''' </summary>
    Public Function Input_From_Xml(ByRef xmlString As String, ByRef iOptions As Input_Options) As Boolean
        Try
            Dim doc As New XmlDocument()
            doc.LoadXml(xmlString)
            Dim rootNode As XmlElement = doc.DocumentElement

            'rootNode should contain the folder|file structure loaded in with a final workFile node.
            Examine_Node(rootNode, iOptions)
            Return True

        Catch ex As XmlException
            Return False
        End Try
    End Function

    Private Sub Examine_Node(ByRef parentNode As XmlElement, ByRef iOptions As Input_Options)
        ' Makes sure jfi is not empty before Load_Node indexes it. This runs on every recursive
        ' call, but an entry is added only while the list is empty.
        If JobFlow(JobNumber).jfi.Count = 0 Then JobFlow(JobNumber).jfi.Add(New InputFileOptions)

        For Each childNode As XmlNode In parentNode.ChildNodes
            Dim foundNode As XmlElement = TryCast(childNode, XmlElement)
            ' ChildNodes also holds text, comment and whitespace nodes, which are skipped.
            If foundNode Is Nothing Then Continue For
            ' An element holding only text has one child node and an empty element has none, so
            ' both are treated as leaves. A container with exactly one child element is also
            ' treated as a leaf: it goes to Load_Node and its inner element is not visited.
            If foundNode.ChildNodes.Count > 1 Then
                If UCase(foundNode.Name) = "NCOA_ACCOUNT" Then
                    Dim NCOAaccount As New NCOAaccount
                    With NCOAaccount
                        ' NCOA_ACCOUNT gets its whole outer XML handed over. The element is still
                        ' walked afterwards, but its leaves only load if their parent is named
                        ' MAIN.
                        .LoadXML(foundNode.OuterXml)
                    End With
                End If
                Examine_Node(foundNode, iOptions)
            Else
                Load_Node(foundNode, iOptions)
            End If
        Next
    End Sub
    Private Sub Load_Node(ByRef node As XmlElement, ByRef iOptions As Input_Options)
        With iOptions
            ' Only direct leaf children of an element named MAIN are mapped, compared without
            ' regard to case. Unknown tag names match no Case and change nothing.
            If UCase(node.ParentNode.Name) = "MAIN" Then
                Select Case UCase(node.Name)
                    Case "DATABASE"
                        iOptions.DatabaseName = GetNodeValue(node)
                    Case "TABLE"
                        iOptions.TableName = GetNodeValue(node)
                    Case "JOBNAME"
                        ' Text fields such as JOBNAME are URL-decoded, while DATABASE, TABLE and
                        ' FILETYPE are stored unchanged.
                        iOptions.JobName = URLDecode(GetNodeValue(node))
                    Case "COMPANY"
                        iOptions.Company = URLDecode(GetNodeValue(node))
                    Case "TAXRATE"
                        iOptions.TaxRate = URLDecode(GetNodeValue(node, "0"))
                    Case "MAILONBEHALF"
                        iOptions.MailOnBehalf = URLDecode(GetNodeValue(node))
                    Case "JOBDATE"
                        ' A blank JOBDATE becomes "1899-01-01", and the same value is copied to
                        ' MailingDate.
                        iOptions.JobDate = GetNodeValue(node, "1899-01-01")
                        JobFlow(JobNumber).MailingDate = iOptions.JobDate
                    Case "FILETYPE"
                        iOptions.InputFileType = GetNodeValue(node)

                    Case "DNMONLY"
                        ' A blank value defaults to "N" before YesToBoolean converts it.
                        iOptions.CmaOnly = YesToBoolean(GetNodeValue(node, "N"))
                    Case "CDLONLY"
                        iOptions.CdlOnly = YesToBoolean(GetNodeValue(node, "N"))
                    Case "PCTMODE"
                        ' The False default is passed as the string "False", so a blank PCTMODE
                        ' assigns "False" and relies on implicit conversion to the field's type.
                        iOptions.PCTMode = GetNodeValue(node, False)

                    'If the value isn't in this list and isn't caught then the input file processor can't find it but the data is in the DB... ugh
                    'These are all the ways it's being declared now though (Feb 2022)
                    ''If you add to this make sure to account for both cases
                    Case "FIELD_FNAM"
                        ' Column mappings go into the shared JobFlow input-file entry, not into
                        ' iOptions.
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).fNameColumn = GetNodeValue(node)

                    Case "FIELD_LNAM"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).lNameColumn = GetNodeValue(node)

                    Case "FIELD_NAME1"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).name1Column = GetNodeValue(node)

                    Case "FIELD_NAME2"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).name2Column = GetNodeValue(node)

                    Case "FIELD_NAME3"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).name3Column = GetNodeValue(node)

                    Case "FIELD_ADD"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).add1Column = GetNodeValue(node)

                    Case "FIELD_ADD2"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).add2Column = GetNodeValue(node)

                    Case "FIELD_CITY"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).cityColumn = GetNodeValue(node)

                    Case "FIELD_PROV"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).provinceColumn = GetNodeValue(node)

                    Case "FIELD_PC"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).postalCodeColumn = GetNodeValue(node)

                    Case "FIELD_COUNTRY"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).countryColumn = GetNodeValue(node)

                    Case "FIELD_USER_LANG"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).LanguageField = GetNodeValue(node)

                    Case "INPUTFILECOUNT"
                        ' A blank count becomes "-1" and CInt gives -1. Non-numeric text makes
                        ' CInt throw, and that exception is not the XmlException caught by
                        ' Input_From_Xml.
                        JobFlow(JobNumber).numFiles = CInt(GetNodeValue(node, -1))

                    Case "RECORDCOUNT"
                        ImpFile.recordcount = GetNodeValue(node, 0)

                    Case "OFFICEOFDEPOSIT"
                        JobFlow(JobNumber).caSortOptions.officeOfDeposit = URLDecode(GetNodeValue(node))
                    Case "OFFICEOFDEPOSITPC"
                        JobFlow(JobNumber).caSortOptions.officeOfDepositPC = URLDecode(GetNodeValue(node))
                    Case "OFFICEOFDEPOSITSITENUMBER"
                        JobFlow(JobNumber).caSortOptions.officeOfDepositSiteNumber = URLDecode(GetNodeValue(node))

                    Case "CORRECTION"
                        ' CORRECTION sets both DoCorrection and hasBeenCorrected.
                        ' CA_HAS_CORRECTION also writes DoCorrection, so whichever element comes
                        ' later in the document wins.
                        JobFlow(JobNumber).caCorrectionOption.DoCorrection = GetNodeValue(node, False)
                        JobFlow(JobNumber).hasBeenCorrected = GetNodeValue(node, False)

                    Case "CA_GEOCODE_SUB"
                        ' These module-level flags are not part of JobFlow(JobNumber), so they
                        ' keep their values after this job is loaded.
                        globalCAGeocodeSub = GetNodeValue(node, False)

                    Case "CA_CORRECTION_SUB"
                        globalCACorrectionSub = GetNodeValue(node, False)

                    Case "CA_SORT_SUB"
                        globalCASortSub = GetNodeValue(node, False)

                    Case "CA_NCOA_SUB"
                        globalCANcoaSub = GetNodeValue(node, False)

                    Case "CA_DNM_ONLY_SUB"
                        globalCACMAOnlySub = YesToBoolean(GetNodeValue(node, "N"))

                    Case "GEO_USE_SIGNED_DEGREES"
                        JobFlow(JobNumber).geocodingOption.geoNumericDegrees = GetNodeValue(node, True)
                        ' A blank value makes numeric degrees True, and alpha degrees are always
                        ' set to the opposite.
                        JobFlow(JobNumber).geocodingOption.geoAlphaDegrees = Not JobFlow(JobNumber).geocodingOption.geoNumericDegrees
                    Case "CA_HAS_CORRECTION"
                        JobFlow(JobNumber).caCorrectionOption.DoCorrection = GetNodeValue(node, False)
                    Case "CA_HAS_SORT"
                        JobFlow(JobNumber).caSortOptions.doSortation = GetNodeValue(node, False)
                    Case "CA_HAS_NCOA"
                        JobFlow(JobNumber).moveUpdateOption.NcoaDoNcoa = GetNodeValue(node, False)
                    Case "CA_HAS_CDL"
                        JobFlow(JobNumber).moveUpdateOption.NcoaRunCDL = GetNodeValue(node, False)
                    Case "CA_HAS_DNM"
                        JobFlow(JobNumber).moveUpdateOption.NcoaCMAMatch = CBool(GetNodeValue(node, False))
                    Case "CA_SORT_TYPE"
                        JobFlow(JobNumber).caSortOptions.sortType = GetNodeValue(node)

                    Case "QR_CODE"
                        ImpFile.QRCampaignID = GetNodeValue(node)

                End Select
            End If
        End With
    End Sub
    ''' <summary>
    ''' Text that is empty or only whitespace, such as "  ", returns nullValue. Any other text is
    ''' returned untrimmed. InnerText joins the text of all descendants.
    ''' </summary>
    Private Function GetNodeValue(ByRef node As XmlElement, Optional ByRef nullValue As String = "") As String
        If String.IsNullOrWhiteSpace(node.InnerText) Then
            Return nullValue
        Else
            Return node.InnerText
        End If
    End Function
End Module
