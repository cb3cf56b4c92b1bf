' Holds a group's name, max, min and linear-feet values and round-trips them through a small XML
' fragment. ToXml writes a USGROUP element, named or unnamed, with one child per value. fromXml
' parses such text and walks its elements recursively, assigning each leaf whose parent is a
' matching USGROUP. Option Compare Text makes the string comparisons below case-insensitive.
Option Compare Text

<Serializable()> _
Public Class USGroupingInfo
    Implements ICloneable


    Public Property GroupName As String = ""
    Public Property Max As Integer = 0
    Public Property Min As Integer = 0
    Public Property LinearFeet As Integer = 0

    ''' <summary>
    ''' Duplicates this object.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function

    ''' <summary>
    ''' Given a parent name, returns the xml that represents the contents of this object (without its
    ''' class name itself)
    ''' </summary>
    ''' <param name="objectName">passed by reference for simplicity; parameter not modified</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToXml(ByRef objectName As String, forCSort As Boolean) As String
        ' With forCSort true, the GroupName, Max and Min tags gain an "mvar" prefix (e.g.
        ' <mvarMax>), but LinearFeet never does. Load_Node strips the prefix, so both forms read
        ' back.
        Dim mvar As String = If(forCSort, "mvar", String.Empty)

        Dim xml As String
        If "" <> objectName Then
            xml = "<USGROUP name='" & objectName & "'>" & Environment.NewLine
        Else
            xml = "<USGROUP>" & Environment.NewLine
        End If
        xml &= "<" & mvar & "GroupName>" & GroupName & "</" & mvar & "GroupName>" & Environment.NewLine
        xml &= "<" & mvar & "Max>" & Max & "</" & mvar & "Max>" & Environment.NewLine
        xml &= "<" & mvar & "Min>" & Min & "</" & mvar & "Min>" & Environment.NewLine
        xml &= "<LinearFeet>" & CStr(LinearFeet) & "</LinearFeet>" & Environment.NewLine
        xml &= "</USGROUP>"

        ToXml = xml
    End Function

    Public Function fromXml(ByRef xml As String, ByRef objectName As String) As Boolean
        fromXml = False

        Try
            Dim xmlDoc As New System.Xml.XmlDocument
            ' Clearing the resolver stops LoadXml from fetching external DTDs or entities.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(xml)
            Dim parentNode As System.Xml.XmlElement = xmlDoc.DocumentElement
            Examine_Node(parentNode, objectName)
            fromXml = True
        Catch ex As System.Xml.XmlException
            fromXml = False
        End Try
    End Function

    Private Sub Examine_Node(ByRef parentNode As System.Xml.XmlElement, ByRef objectName As String)
        Dim node As System.Xml.XmlElement
        For Each node In parentNode.ChildNodes
            ' An element with more than one child node is descended into. <Max>5</Max> has a
            ' single text child, so it is loaded as a leaf.
            If node.ChildNodes.Count > 1 Then
                Examine_Node(node, objectName)
            Else
                Load_Node(node, objectName)
            End If
        Next
    End Sub

    Private Sub Load_Node(ByRef node As System.Xml.XmlElement, ByRef objectName As String)
        Dim process As Boolean
        If node.ParentNode.Attributes.Count <> 0 Then
            ' A named parent matches when objectName is blank or equals its first attribute,
            ' compared case-insensitively.
            process = (UCase(node.ParentNode.Name) = "USGROUP" AndAlso (String.IsNullOrWhiteSpace(objectName) OrElse objectName = node.ParentNode.Attributes(0).Value))
        Else
            ' An unnamed USGROUP is read only when no objectName is requested.
            process = (UCase(node.ParentNode.Name) = "USGROUP" AndAlso String.IsNullOrWhiteSpace(objectName))
        End If

        If process Then
            Dim NodeName As String = node.Name.ToUpper
            ' For example, "MVARMAX" becomes "MAX" here.
            If NodeName.StartsWith("MVAR") Then
                NodeName = NodeName.Remove(0, 4)
            End If

            Select Case NodeName
                Case "GROUPNAME" : GroupName = node.InnerText
                Case "MAX" : Max = CInt(node.InnerText)
                Case "MIN" : Min = CInt(node.InnerText)
                Case "LINEARFEET" : LinearFeet = CInt(node.InnerText)
            End Select
        End If
    End Sub


End Class
