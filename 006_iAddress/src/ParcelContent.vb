' Holds one parcel content line (customs category, description, value in dollars and weight in
' ounces) and converts it to and from an XML fragment. ToXml writes a PARCELCONTENT element,
' optionally tagged with a name attribute. fromXml parses a string and walks it through
' examine_Node and Load_Node, which copy leaf values only from a PARCELCONTENT whose first
' attribute equals the requested index. Option Compare Text makes this file's string comparisons,
' including that index match, ignore case.
Option Compare Text

Imports System.Xml

<Serializable()>
Public Class ParcelContent
    Implements ICloneable
    Private _CustomsCategoryArticle As String
    Private _CustomsDescription As String
    Private _Value As Double
    Private _Ounces As Double

    Public Property CustomsCategoryArticle() As String
        Get
            Return _CustomsCategoryArticle
        End Get
        Set(ByVal value As String)
            _CustomsCategoryArticle = value
        End Set
    End Property


    Public Property CustomsDescription() As String
        Get
            Return _CustomsDescription
        End Get
        Set(ByVal value As String)
            _CustomsDescription = value
        End Set
    End Property

    Public Property Value() As Double
        Get
            Return _Value
        End Get
        Set(ByVal value As Double)
            _Value = value
        End Set
    End Property

    Public Property Ounces() As Double
        Get
            Return _Ounces
        End Get
        Set(ByVal value As Double)
            _Ounces = value
        End Set
    End Property

    ''' <summary>
    ''' The four fields are strings and Doubles, so the shallow copy shares no mutable state with
    ''' the original.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function

    Public Function ToXml(ByRef objectName As String) As String

        Dim strXml As String

        If objectName <> "" Then
            ' The name goes into a single-quoted attribute, so apostrophes are escaped here in
            ' addition to fixXml. fromXml later matches this attribute against its index, so an
            ' element written without a name can never be loaded back.
            strXml = "<PARCELCONTENT name='" & Replace(fixXml(objectName), "'", "&apos;") & "'>" & Environment.NewLine
        Else
            strXml = "<PARCELCONTENT>" & Environment.NewLine
        End If
        strXml &= "<mvarCustomsCategoryArticle>" & fixXml(Me._CustomsCategoryArticle) & "</mvarCustomsCategoryArticle>" & Environment.NewLine
        strXml &= "<mvarCustomsDescription>" & fixXml(Me._CustomsDescription) & "</mvarCustomsDescription>" & Environment.NewLine
        ' Doubles are joined as text using the current culture's formatting and read back through
        ' GetAnyNumber.
        strXml &= "<mvarValue>" & Me._Value & "</mvarValue>" & Environment.NewLine
        strXml &= "<mvarOunces>" & Me._Ounces & "</mvarOunces>" & Environment.NewLine

        strXml &= "</PARCELCONTENT>"

        Return strXml
    End Function

    Private Function fixXml(ByRef xml As String) As String
        'just fix anything with problem chars (like used for foreign chars in CAPS)
        Dim newStr As String
        ' Ampersands must be replaced before quotes. Reversed, a quote would become &quot; and
        ' then &amp;quot;. Less-than signs are escaped too; apostrophes only in the single-quoted name.
        newStr = Replace(Replace(Replace(xml, "&", "&amp;"), """", "&quot;"), "<", "&lt;")
        Return newStr
    End Function

    Public Function fromXml(ByRef xml As String, ByRef index As String) As Boolean
        Dim xdoc As New XmlDocument
        Dim xNode As XmlElement
        Try
            xdoc.LoadXml(xml)
            xNode = xdoc.DocumentElement
            Return examine_Node(xNode, index)
        Catch exML As XmlException
            ' Only XmlException is caught; any other exception raised while loading or walking
            ' reaches the caller.
            Return False 'boolean xml just not compatible
        End Try
    End Function

    Private Function examine_Node(ByRef parentNode As XmlElement, ByRef index As String) As Boolean
        Dim current As XmlElement
        Dim chgResult As Boolean = False
        For Each current In parentNode.ChildNodes
            ' An element with two or more children is walked as a container. One with zero or one
            ' child, such as <mvarValue>5</mvarValue> holding a single text node, goes to
            ' Load_Node as a leaf.
            If current.ChildNodes.Count > 1 Then
                ' Or does not short-circuit, so every child is still visited after a match; the
                ' result is True if any leaf loaded.
                chgResult = chgResult Or examine_Node(current, index)
            Else
                chgResult = chgResult Or Load_Node(current, index)
            End If
        Next
        Return chgResult
    End Function
    Private Function Load_Node(ByRef node As XmlElement, ByRef index As String) As Boolean
        ' Example: with index "2", <mvarOunces>3</mvarOunces> under <PARCELCONTENT name='2'> is
        ' loaded, while the same node under name='1' returns False.
        If UCase(node.ParentNode.Name) = "PARCELCONTENT" AndAlso node.ParentNode.Attributes.Count > 0 AndAlso node.ParentNode.Attributes(0).InnerText = index Then
            Select Case UCase(node.Name)
                Case Is = "MVARCUSTOMSCATEGORYARTICLE"
                    Me._CustomsCategoryArticle = node.InnerText
                Case Is = "MVARCUSTOMSDESCRIPTION"
                    Me._CustomsDescription = node.InnerText
                Case Is = "MVARVALUE"
                    Me._Value = GetAnyNumber(node.InnerText)
                Case Is = "MVAROUNCES"
                    Me._Ounces = GetAnyNumber(node.InnerText)
            End Select

            ' True is returned for any child of a matching parent, even one whose name matches no
            ' case above.
            Return True
        Else
            Return False
        End If
    End Function
    Public Overrides Function ToString() As String
        Dim s As String
        Dim t As String

        s = Ounces.ToString() & "oz"
        t = "$" & Value.ToString()
        ' Example: 2.5 ounces and value 10 give "2.5oz " then "$10" padded to nine characters,
        ' then the description. PadRight never truncates, so longer numbers push the columns
        ' right.
        Return s.PadRight(6) & t.PadRight(9) & CustomsDescription

    End Function

End Class
