''' <summary>
''' Reads a settings XML string into module-level globals and a LabelInfo object, returning the
''' database path only when that file exists and both option objects accept the same XML.
''' Input_From_Xml resets globals through SetGlobals, then Examine_Node walks the tree recursively
''' and hands each leaf element to Load_Node, which dispatches on the name of the leaf's parent
''' element. DatabasePath is shared state that is filled during the walk and checked afterwards, so
''' the reset has to come before the walk.
''' </summary>
Module modXMLparser

    ''' <summary>
    ''' Cleared on every call and set only by a DATABASE1 element directly under DATABASE; if it is
    ''' still blank after the walk, the result is an empty string.
    ''' </summary>
    Private DatabasePath As String
    Public Function Input_From_Xml(ByRef xmlString As String, ByRef info As LabelInfo) As String
        Dim xDoc As New Xml.XmlDocument
        'initialize settings to defaults
        SetGlobals()
        DatabasePath = String.Empty
        'Load xml doc
        xDoc.LoadXml(xmlString)
        Dim parentNode As Xml.XmlElement = xDoc.DocumentElement
        'Examine children
        Examine_Node(parentNode, info)
        ' Returning here skips both FromXml calls, so soptions and mdo keep the fresh defaults
        ' from SetGlobals.
        If String.IsNullOrWhiteSpace(DatabasePath) OrElse Not IO.File.Exists(DatabasePath) Then Return String.Empty
        ' And rather than AndAlso evaluates both calls, so mdo still parses even when soptions
        ' fails; the path comes back only if both return True.
        If soptions.FromXml(xmlString) And mdo.FromXml(xmlString) Then
            Return DatabasePath
        Else
            Return String.Empty
        End If
    End Function

    Private Sub Examine_Node(ByRef parentNode As Xml.XmlElement, ByRef info As LabelInfo)
        'examine all children of a given node
        Dim subNode As Xml.XmlElement
        For Each subNode In parentNode.ChildNodes
            ' Elements with more than one child node, or whose first child is an element, are
            ' treated as groups and walked; any other element is read as a value.
            If subNode.ChildNodes.Count > 1 OrElse (subNode.HasChildNodes AndAlso subNode.FirstChild.NodeType = Xml.XmlNodeType.Element) Then
                ' For example, in <LABELINFO><LABELWIDTH>4</LABELWIDTH></LABELINFO>, LABELINFO is
                ' walked because its first child is an element, and LABELWIDTH, with one text
                ' child, goes to Load_Node.
                Examine_Node(subNode, info)
            Else
                Load_Node(subNode, info)
            End If
        Next
    End Sub

    Private Sub Load_Node(ByRef node As Xml.XmlElement, ByVal info As LabelInfo)
        ' Keys on the immediate parent, uppercased, so tag case is ignored, and a value counts
        ' only when it sits directly under DATABASE, LABELINFO or MAIN.
        Dim parentNode As String = node.ParentNode.Name.ToUpper
        If parentNode = "DATABASE" Then
            Select Case node.Name.ToUpper
                Case "DATABASE1" : DatabasePath = URLDecode(node.InnerText)
                Case "JOBNAME" : JOBNAME = URLDecode(node.InnerText)
                Case "INPUT_FILE" : INPUT_FILE = URLDecode(node.InnerText)
                Case "PDFFILENAME" : PDFFileName = URLDecode(node.InnerText)
                Case "ZEBRANAME" : ZebraName = URLDecode(node.InnerText)
            End Select
        ElseIf parentNode = "LABELINFO" Then
            Select Case node.Name.ToUpper
                ' Text is URL-decoded before the numeric conversion.
                Case "LABELWIDTH" : info.Labelwidth = GetAnyNumber(URLDecode(node.InnerText))
                Case "LABELHEIGHT" : info.Labelheight = GetAnyNumber(URLDecode(node.InnerText))
                Case "LABELTEMPLATE" : TemplateName = URLDecode(node.InnerText)
                Case "LABELSTART" : info.PrintLabelStart = GetAnyInteger(URLDecode(node.InnerText))
                Case "LABELEND" : info.PrintLabelEnd = GetAnyInteger(URLDecode(node.InnerText))
                Case "LABELENDORSEMENT" : info.LabelEndorsement = URLDecode(node.InnerText)
                Case "PAGECOLUMNS" : info.PageColumns = GetAnyShort(URLDecode(node.InnerText))
                Case "PAGEROWS" : info.PageRows = GetAnyShort(URLDecode(node.InnerText))
                Case "PAGECOLUMNSPACING" : info.PageColumnSpacing = GetAnyNumber(URLDecode(node.InnerText))
                Case "PAGEROWSPACING" : info.PageRowSpacing = GetAnyNumber(URLDecode(node.InnerText))
                Case "PAGETOPMARGIN" : info.PageTopMargin = GetAnyNumber(URLDecode(node.InnerText))
                Case "PAGELEFTMARGIN" : info.PageLeftMargin = GetAnyNumber(URLDecode(node.InnerText))
                Case "PAGEORIENTATION" : info.PageOrientation = GetAnyShort(URLDecode(node.InnerText))
                Case "PAGESIZE" : info.PageSize = GetAnyShort(URLDecode(node.InnerText))
            End Select
        ElseIf parentNode = "USSORT" Then
            Select Case node.Name.ToUpper
                Case Else
            End Select
        ElseIf parentNode = "MAIN" Then
            Select Case UCase(node.Name)
                ' Unlike the other values, this text is not URL-decoded.
                Case "QUIETMODE" : QuietMode = YesToBoolean(node.InnerText)
            End Select
        End If
        ' Runs after every leaf; a nonzero width (Nothing compares as 0) overrides both defaults,
        ' so LABELWIDTH 4 sets TRAYLABELWIDTH and SACKLABELWIDTH to 4.
        If info.Labelwidth <> Nothing Then TRAYLABELWIDTH = info.Labelwidth : SACKLABELWIDTH = info.Labelwidth
        If info.Labelheight <> Nothing Then TRAYLABELHEIGHT = info.Labelheight : SACKLABELHEIGHT = info.Labelheight
    End Sub

    Private Sub SetGlobals()
        ' New option objects each call keep an earlier parse from carrying over into FromXml.
        soptions = New USSortOptions
        mdo = New EFileOptions
        XMLVERSION = Nothing
        XPERPAGE = Nothing
        YPERPAGE = Nothing
        errorInfo = String.Empty
        TopSpacing = 0#
        LeftSpacing = Nothing
        XDIM = 0.016
        TRAYLABELWIDTH = 3.5
        TRAYLABELHEIGHT = 2
        SACKLABELWIDTH = 3.5
        SACKLABELHEIGHT = 0.98
        BARCODEHEIGHT = 68.25
        BARCODEHEIGHTC128 = 22
        ZIPCODESIZE = 14
        TRAYLINE1SIZE = 12
        SACKSPACE = 1.1
        SACK = "R,S"
        FRACTIONDEPTHTEST = 6
        FRACTIONPRECISION = 100000
        xmlLog = "iADDxmlLog.txt"
        BUNMINHEIGHT = 2.75
        BUNMINWIDTH = 0.5
        BUNMINBOTTOM = 0.625
        RIGHTFROMRIGHT = 1.75
        BLANKRIGHTSPACE = 0.25
        SIZEOFFIM = 1.25
        HEIGHTOFFIM = 0.625
        WIDTHOFFIM = 0.03125
    End Sub

End Module
