' Parses a job-options XML string and copies the recognised values into an Input_Options object
' and into shared job state: the current JobFlow entry, impfile and several global settings.
' Input_From_Xml loads the text and passes the root element to Examine_Node, which walks its
' element children recursively. An element with more than one child node is descended into; any
' other element is treated as a leaf and handed to Load_Node. Load_Node acts only on leaves
' directly under an element named MAIN. GetNodeValue supplies each case's default when the text is
' blank. JobNumber must already index a JobFlow entry whose jfi list has an input-file item.
Imports System.Xml
Imports jobWizUS.typeAutomate

Module JWiz_modXMLInput
	''' <summary>
	''' Returns False only for malformed XML, including an empty string. Parse errors from CDate or
	''' CInt in Load_Node are not caught and reach the caller, and any values assigned before such
	''' an error stay assigned.
	''' </summary>
	Public Function Input_From_Xml(ByRef xmlString As String, ByRef iOptions As Input_Options) As Boolean
        Try
            Dim xmlDoc As New XmlDocument()
            xmlDoc.LoadXml(xmlString)
            Dim rootNode As XmlElement = xmlDoc.DocumentElement
            Examine_Node(rootNode, iOptions)
            Return True
        Catch xmlEx As XmlException
            Return False
        End Try
    End Function

    Private Sub Examine_Node(ByRef parentNode As XmlElement, ByRef iOptions As Input_Options)
		Dim childNode As XmlNode
		For Each childNode In parentNode.ChildNodes
			Dim subNode As XmlElement = TryCast(childNode, XmlElement)
			If subNode Is Nothing Then Continue For
			' A text-only leaf has one child node and goes to Load_Node. A container holding
			' exactly one child element also goes to Load_Node, so a MAIN with a single setting is
			' passed as a leaf and none of its settings are read.
			If subNode.ChildNodes.Count > 1 Then
				Examine_Node(subNode, iOptions)
			Else
				Load_Node(subNode, iOptions)
			End If
		Next
	End Sub

	Private Sub Load_Node(ByRef node As XmlElement, ByRef iOptions As Input_Options)
		With iOptions
            ' Both the parent name and the element name are upper-cased, so matching ignores case.
            ' Leaves under any other parent are silently ignored.
            If UCase(node.ParentNode.Name) = "MAIN" Then
                Select Case UCase(node.Name)
                    Case Is = "DATABASE"
                        .DatabaseName = GetNodeValue(node, "")
                    Case Is = "TABLE"
                        .TableName = GetNodeValue(node, "")
                    Case Is = "LOADFILE"
                        .LoadFile = modStandardUtils.URLDecode(GetNodeValue(node, ""))
                    Case Is = "JOBNAME"
                        .JobName = modStandardUtils.URLDecode(GetNodeValue(node, ""))
                    Case Is = "CUSTOMERNAME"
                        .Company = GetNodeValue(node, "")
                    Case Is = "JOBDATE"
                        ' A blank element yields the 1899-01-01 default. Text that CDate cannot
                        ' parse throws InvalidCastException. The same date is also copied to the
                        ' job's MailingDate.
                        .JobDate = CDate(GetNodeValue(node, "1899-01-01"))
                        JobFlow(JobNumber).MailingDate = .JobDate
                    Case Is = "FILETYPE"
                        .InputFileType = GetNodeValue(node, "")
                    Case Is = "FIELD_FNAM"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).fNameColumn = GetNodeValue(node, "")
                    Case Is = "FIELD_LNAM"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).lNameColumn = GetNodeValue(node, "")
                    Case Is = "FIELD_NAME1"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).name1Column = GetNodeValue(node, "")
                    Case Is = "FIELD_NAME2"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).name2Column = GetNodeValue(node, "")
                    Case Is = "FIELD_NAME3"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).name3Column = GetNodeValue(node, "")
                    Case Is = "FIELD_ADD"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).add1Column = GetNodeValue(node, "")
                    Case Is = "FIELD_ADD2"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).add2Column = GetNodeValue(node, "")
                    Case Is = "FIELD_CITY"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).cityColumn = GetNodeValue(node, "")
                    ' The alternative names write to the same column. If both appear, the later
                    ' one in document order wins.
                    Case Is = "FIELD_PROV", "FIELD_STATE"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).provinceColumn = GetNodeValue(node, "")
                    Case Is = "FIELD_PC", "FIELD_ZIP"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).postalCodeColumn = GetNodeValue(node, "")
                    Case Is = "FIELD_COUNTRY"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).countryColumn = GetNodeValue(node, "")
                    Case "FIELD_USER_LANG"
                        JobFlow(JobNumber).jfi(FILES.INPUT_FILE).LanguageField = GetNodeValue(node, "")
                    ' The dot is part of the element name, so the XML tag must be literally
                    ' IMPFILE.HASCORRECTION.
                    Case Is = "IMPFILE.HASCORRECTION"
                        impfile.hasCorrection = modStandardUtils.YesToBoolean(GetNodeValue(node, "N"))
                    Case Is = "NCOA_US_SUBSCRIPTION"
                        globalNCOAUSSubscription = modStandardUtils.YesToBoolean(GetNodeValue(node, "N"))
                    Case Is = "OVERRIDECAPTION"
                        globalOverrideCaption = GetNodeValue(node, "")
                    Case Is = "RECORDCOUNT"
                        ' Blank text becomes 0, while non-numeric text makes CInt throw.
                        globalRecordCount = CInt(GetNodeValue(node, "0"))
                    Case Is = "DPVSTART"
                        globalDPVStart = modStandardUtils.GetDateFromStandardDate(GetNodeValue(node, "1985-11-05"))
                    Case Is = "DPVEND"
                        globalDPVEnd = modStandardUtils.GetDateFromStandardDate(GetNodeValue(node, "1985-11-05"))
                End Select
            End If
        End With
    End Sub

    Private Function GetNodeValue(ByRef node As XmlElement, ByRef nullValue As String) As String
        ' Whitespace-only text counts as missing. InnerText joins the text of all descendants,
        ' though Examine_Node only passes elements with at most one child node.
        If String.IsNullOrWhiteSpace(node.InnerText) Then
            GetNodeValue = nullValue
        Else
            GetNodeValue = node.InnerText
        End If
    End Function
End Module
