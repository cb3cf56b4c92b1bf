' Reads a job's XML settings into the sort options, the e-file options and module-level paths and
' automation flags. Input_From_Xml first lets each options object parse the whole string, then
' loads it into a document and walks it with Examine_Node. Examine_Node recurses through container
' elements and sends each leaf to Load_Node, which picks a target by the parent element's name.
' Any exception along the way ends the load with False, but values already assigned stay set.
Imports System.Xml

Module ussort_modXMLInput

    ''' <summary>
    ''' Returns True only when both option parsers and the full tree walk finish without an
    ''' exception.
    ''' </summary>
    Public Function Input_From_Xml(ByRef xmlString As String, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions) As Boolean

        Try
            soptions.FromXml(xmlString)
            mdo.FromXml(xmlString)

            Dim xmlDoc As XmlDocument = New XmlDocument()
            xmlDoc.LoadXml(xmlString)


            Dim entry As XmlElement = xmlDoc.DocumentElement  'contains all the nodes
            ' Starts the group index at -1, so the first GROUPS element met raises it to 0.
            Examine_Node(entry, -1, soptions, mdo)


            Return True
        Catch ex As Exception

        End Try
        Return False

    End Function


    Private Sub Examine_Node(ByRef parentNode As XmlElement, ByVal index As Integer, ByRef MYsOptions As USSortOptions, ByRef mdo As EFileOptions)
        Dim node As XmlElement
        Dim i As Integer = index

        ' The loop variable is typed XmlElement, so a comment node or mixed text among the
        ' children fails the cast and throws. That ends the whole load as False.
        For Each node In parentNode.ChildNodes
            If UCase(node.Name) = "GROUPS" Then
                ' The counter is local and passed by value, so deeper levels see the count as it
                ' stood when they were entered, and their changes do not come back up.
                i = i + 1

            End If
            ' Elements with two or more child nodes, or whose single child is another element,
            ' are descended into. Other elements are handed to Load_Node as leaves.
            If node.ChildNodes.Count > 1 OrElse (node.HasChildNodes AndAlso node.FirstChild.NodeType = XmlNodeType.Element) Then
                Examine_Node(node, i, MYsOptions, mdo)
            Else
                Load_Node(node, i, MYsOptions, mdo)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Names are upper-cased before matching, so element case does not matter. Elements under any
    ''' other parent, and unknown names, are ignored without error.
    ''' </summary>
    Private Sub Load_Node(ByRef node As XmlElement, ByRef groupIndex As Integer, ByRef MYsOptions As USSortOptions, ByRef mdo As EFileOptions)
        Dim pName As String

        If UCase(node.ParentNode.Name) = "JOBFILE" Then
            pName = UCase(node.Name)
            Select Case pName
                Case "FORCEDATAPATH"
                    forceUSDataPath = node.InnerText
                Case "FORCEROOTDATA"
                    forceRootData = node.InnerText
                Case "DATABASE"
                    MYsOptions.Database = node.InnerText
                Case "PAVEPATH"
                    pavePath = node.InnerText
                Case "USPOSTAGEPATH"
                    postagePath = node.InnerText
            End Select
        ElseIf UCase(node.ParentNode.Name) = "MAIN" Then
            pName = UCase(node.Name)
            Select Case pName
                Case "AUTOMATION_ON"
                    typeAutomate.Automation_ON = YesToBoolean(node.InnerText)
                Case "QUIETMODE"
                    typeAutomate.QuietMode = YesToBoolean(node.InnerText)
            End Select
        ElseIf UCase(node.ParentNode.Name) = "AUTOMATION" Then
            pName = UCase(node.Name)
            Select Case pName
                Case "JOBNAME"
                    ' The job slot comes from the parent AUTOMATION element's "number" attribute.
                    ' If that attribute is missing, GetNamedItem returns Nothing, the InnerText
                    ' access throws, and the whole load returns False.
                    typeAutomate.JobFlow(GetAnyInteger(node.ParentNode.Attributes.GetNamedItem("number").InnerText)).JOBNAME = node.InnerText
                Case "USEXPORTPAVEFILE"
                    typeAutomate.JobFlow(GetAnyInteger(node.ParentNode.Attributes.GetNamedItem("number").InnerText)).USExportPaveFile = YesToBoolean(node.InnerText)
            End Select
        End If
    End Sub

End Module
