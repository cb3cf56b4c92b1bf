' Holds US address-correction settings and mailing-group limits, and turns them into and out of
' XML text. USCorrectionOptions fills its flags from stored defaults through
' GetUSCorrectionOptionBoolean and writes them as elements whose values come from
' BooleanToInteger. USGroupingInfo writes one USGROUP element and reads one back by walking the
' parsed tree, matching on the parent element name and an optional name attribute. USPeriodical
' builds a publication record and its owning Customer from a JSON mailing-info object.
Imports System.Xml
<Serializable()> Public Class USCorrectionOptions
    Public Property DoCorrection As Boolean = False
    Public Property Upper_lower_case As Boolean = False
    Public Property Lengthen_address As Boolean = False
    Public Property Two_line_output As Boolean = False
    Public Property Force_one_line As Boolean = False
    Public Property Do_walk_sequence As Boolean = False
    Public Property Use_preferred_city_name As Boolean = False
    Public Property StandardMailingDate As String = String.Empty
    ''' <summary>
    ''' Only the six formatting flags are reloaded, each with False as the fallback; DoCorrection
    ''' and StandardMailingDate keep whatever they held before.
    ''' </summary>
    Public Sub LoadFromDefaults()
        Upper_lower_case = GetUSCorrectionOptionBoolean("UpperLowerCase", False)
        Two_line_output = GetUSCorrectionOptionBoolean("TwoLine", False)
        Force_one_line = GetUSCorrectionOptionBoolean("OneLine", False)
        Lengthen_address = GetUSCorrectionOptionBoolean("LengthenAddress", False)
        Do_walk_sequence = GetUSCorrectionOptionBoolean("DoWalkSequence", False)
        Use_preferred_city_name = GetUSCorrectionOptionBoolean("UsePrefCityName", False)
    End Sub

    Public Function ToXML() As String
        ' The result has no single root element, so it is a fragment for embedding in a larger
        ' document; DoCorrection is not written.
        Return "<MAILINGDATE>" & StandardMailingDate & "</MAILINGDATE><UPPERLOWERCASE>" & BooleanToInteger(Upper_lower_case) &
            "</UPPERLOWERCASE><LENGTHENADDRESS>" & BooleanToInteger(Lengthen_address) & "</LENGTHENADDRESS><TWOLINEOUTPUT>" & BooleanToInteger(Two_line_output) &
            "</TWOLINEOUTPUT><FORCEONELINE>" & BooleanToInteger(Force_one_line) & "</FORCEONELINE><DOWALKSEQUENCE>" & BooleanToInteger(Do_walk_sequence) &
            "</DOWALKSEQUENCE><USEPREFERREDCITYNAME>" & BooleanToInteger(Use_preferred_city_name) & "</USEPREFERREDCITYNAME>"
    End Function
End Class
<Serializable()> Public Class USGroupingInfo
    Implements ICloneable
    Public Property GroupName As String
    Public Property Max As Integer
    Public Property Min As Integer
    Public Property LinearFeet As Integer
    Public Sub New()
        GroupName = ""
        Max = 0
        Min = 0
        LinearFeet = 0
    End Sub
    Public Function Clone() As Object Implements ICloneable.Clone
        ' A shallow copy is enough here because every field is an Integer or an immutable String.
        Return Me.MemberwiseClone()
    End Function

    Public Function ToXml(ByRef objectName As String, ByVal forCSort As Boolean) As String
        ' With forCSort True, Max is written as <mvarMax>5</mvarMax>, but LinearFeet never gets
        ' the prefix; Load_Node strips a leading MVAR so both forms read back.
        Dim prefix As String = If(forCSort, "mvar", String.Empty)
        Dim xOut As String
        ' A blank objectName omits the name attribute, and such a group is then only matched on
        ' read by a blank objectName.
        If "" <> objectName Then
            xOut = "<USGROUP name='" & System.Security.SecurityElement.Escape(objectName) & "'>" & System.Environment.NewLine
        Else
            xOut = "<USGROUP>" & System.Environment.NewLine
        End If

        xOut = xOut & "<" & prefix & "GroupName>" & System.Security.SecurityElement.Escape(GroupName) & "</" & prefix & "GroupName>" & System.Environment.NewLine
        xOut = xOut & "<" & prefix & "Max>" & CStr(Max) & "</" & prefix & "Max>" & System.Environment.NewLine
        xOut = xOut & "<" & prefix & "Min>" & CStr(Min) & "</" & prefix & "Min>" & System.Environment.NewLine
        xOut = xOut & "<LinearFeet>" & CStr(LinearFeet) & "</LinearFeet>" & System.Environment.NewLine

        xOut = xOut & "</USGROUP>"

        Return xOut
    End Function

    ''' <summary>
    ''' Returns False only when the text is not well-formed XML; a non-numeric Max, Min or
    ''' LinearFeet makes CInt throw instead.
    ''' </summary>
    Public Function fromXml(ByRef xml As String, ByRef objectName As String) As Boolean

        Dim retval As Boolean = False
        Try
            Dim doc As New XmlDocument
            doc.LoadXml(xml)
            Dim node As XmlElement = doc.DocumentElement

            Examine_Node(node, objectName)
            retval = True
        Catch ex As XmlException
            retval = False
        End Try
        Return retval
    End Function

    Private Sub Examine_Node(ByRef parentNode As XmlElement, ByRef objectName As String)
        ' Children with more than one child node are treated as containers and searched
        ' recursively; those with zero or one child, such as a single text node, are loaded as
        ' values.
        For Each node As XmlElement In parentNode.ChildNodes
            If node.ChildNodes.Count > 1 Then
                Examine_Node(node, objectName)
            Else
                Load_Node(node, objectName)
            End If
        Next
    End Sub
    Private Sub Load_Node(ByRef node As XmlElement, ByRef objectName As String)
        Dim match As Boolean
        ' The parent must be USGROUP in any case, and a blank objectName accepts any group;
        ' otherwise the first attribute must equal objectName, so with "A", <USGROUP name='A'>
        ' matches and <USGROUP> does not.
        If 0 <> node.ParentNode.Attributes.Count Then
            match = "USGROUP" = UCase(node.ParentNode.Name) AndAlso (String.IsNullOrWhiteSpace(objectName) OrElse objectName = node.ParentNode.Attributes(0).Value)
        Else
            match = "USGROUP" = UCase(node.ParentNode.Name) AndAlso String.IsNullOrWhiteSpace(objectName)
        End If
        If match Then
            Dim name As String = node.Name.ToUpper()
            ' Removing MVAR maps mvarGroupName to GROUPNAME; tags that match no case below are
            ' ignored.
            If name.StartsWith("MVAR") Then
                name = name.Remove(0, 4)
            End If
            Select Case name
                Case "GROUPNAME"
                    GroupName = node.InnerText
                Case "MAX"
                    Max = CInt(node.InnerText)
                Case "MIN"
                    Min = CInt(node.InnerText)
                Case "LINEARFEET"
                    LinearFeet = CInt(node.InnerText)
            End Select
        End If
    End Sub
End Class
Public Class USPeriodical
    Public Property ID As Integer
    Public Property WlCustomerID As Integer
    Public Property PubTitle As String
    Public Property Owner As Customer
    Public Property value As String
    Public Property IssueFrequency As String
    Public Sub New()
        ' The defaults are -1 for both ids, empty strings for text and no owner.
        ID = -1
        WlCustomerID = -1
        PubTitle = String.Empty
        Owner = Nothing
        value = String.Empty
        IssueFrequency = String.Empty
    End Sub
    Public Sub New(info As JSONCustomerMailingInfo)
        ID = info.id
        WlCustomerID = info.wlcustomerid
        PubTitle = info.pubtitle
        ' Owner is built from the same customer id that is stored in WlCustomerID.
        Owner = New Customer(info.wlcustomerid)
        value = info.value
        IssueFrequency = info.issuefrequency
    End Sub
    Public Overrides Function ToString() As String
        ' Shows the title wherever the object is displayed as text.
        Return PubTitle
    End Function
End Class
