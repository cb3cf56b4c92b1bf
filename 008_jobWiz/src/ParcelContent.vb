' Describes one customs line of a parcel and round-trips it through XML, with an optional name
' attribute that serves as the key when reading it back. ToXml escapes the name and text fields
' with fixXml and writes one child tag per property. fromXml parses a document that may hold
' several PARCELCONTENT blocks. Through examine_Node and Load_Node, it loads only the block whose
' first attribute equals the given index. ToString formats the line as fixed-width text.
Imports System.Xml

<Serializable()>
Public Class ParcelContent
    Implements ICloneable

    Public Sub New()
    End Sub

    Public Property CustomsCategoryArticle As String

    Public Property CustomsDescription As String

    Public Property Value As Double

    Public Property Ounces As Double

    ''' <summary>
    ''' Every field is a String or Double, so the shallow copy shares only string instances, and
    ''' strings cannot be changed.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function



    ''' <summary>
    ''' When objectName is empty, no attribute is written. Such a block is matched on reading only
    ''' by an empty index.
    ''' </summary>
    Public Function ToXml(ByRef objectName As String) As String
        Dim XMLstring As String

        If "" <> objectName Then
            XMLstring = "<PARCELCONTENT name='" & fixXml(objectName) & "'>" &
                    Environment.NewLine
        Else
            XMLstring = "<PARCELCONTENT>" &
                    Environment.NewLine
        End If

        XMLstring &= "<mvarCustomsCategoryArticle>" & fixXml(_CustomsCategoryArticle) & "</mvarCustomsCategoryArticle>" &
                    Environment.NewLine
        XMLstring &= "<mvarCustomsDescription>" & fixXml(_CustomsDescription) & "</mvarCustomsDescription>" &
                    Environment.NewLine
        XMLstring &= "<mvarValue>" & _Value & "</mvarValue>" &
                    Environment.NewLine
        XMLstring &= "<mvarOunces>" & _Ounces & "</mvarOunces>" &
                    Environment.NewLine

        XMLstring &= "</PARCELCONTENT>"
        ' Escaping runs over the name and each text field before they are joined, so the tags
        ' themselves are left as written.
        Return XMLstring
    End Function

    ''' <summary>
    ''' The ampersand is replaced first, so the "&amp;" inside entities added later is not escaped a
    ''' second time. For example, "A&amp;B&lt;" becomes "A&amp;amp;B&amp;lt;".
    ''' </summary>
    Private Function fixXml(ByRef xml As String) As String
        Dim rVal As String

        rVal = Replace(xml, "&", "&amp;")
        rVal = Replace(rVal, """", "&quot;")
        rVal = Replace(rVal, "<", "&lt;")
        rVal = Replace(rVal, ">", "&gt;")
        rVal = Replace(rVal, "'", "&apos;")

        Return rVal
    End Function

    Public Function fromXml(ByRef xml As String, ByRef index As String) As Boolean
        Try
            Dim xDoc As System.Xml.XmlDocument = New Xml.XmlDocument
            xDoc.LoadXml(xml)
            Dim root As System.Xml.XmlElement = xDoc.DocumentElement
            Return examine_Node(root, index)
        Catch ex As Xml.XmlException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Or is used rather than OrElse, so every child is still visited after a match;
    ''' short-circuiting would skip the remaining fields.
    ''' </summary>
    Private Function examine_Node(ByRef parentNode As System.Xml.XmlElement, ByRef index As String) As Boolean
        Dim gotOne As Boolean = False

        For Each node As System.Xml.XmlElement In parentNode.ChildNodes
            If node.ChildNodes.Count > 1 Then
                gotOne = gotOne Or examine_Node(node, index)
            Else
                gotOne = gotOne Or Load_Node(node, index)
            End If
        Next

        Return gotOne
    End Function

    Private Function Load_Node(ByRef node As System.Xml.XmlElement, ByRef index As String) As Boolean
        If UCase(node.ParentNode.Name) = "PARCELCONTENT" Then
            ' Only the first attribute is checked, whatever its name. A block without attributes
            ' compares "" to index. For example, name='2' loads only when index is "2".
            If If(node.ParentNode.Attributes.Count > 0, node.ParentNode.Attributes.Item(0).InnerText, "") = index Then
                Select Case UCase(node.Name)
                    Case "MVARCUSTOMSCATEGORYARTICLE"
                        ' InnerText is already unescaped by the XML parser, so text written
                        ' through fixXml comes back as it was.
                        _CustomsCategoryArticle = node.InnerText

                    Case "MVARCUSTOMSDESCRIPTION"
                        _CustomsDescription = node.InnerText

                    Case "MVARVALUE"
                        _Value = GetAnyNumber(node.InnerText)

                    Case "MVAROUNCES"
                        _Ounces = GetAnyNumber(node.InnerText)

                End Select
                ' Any child of the matching block counts as found, even a tag name the Select does
                ' not recognise.
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' For example, Ounces 12.5 and Value 3 give "12.5oz" (exactly 6 characters), then "$3" padded
    ''' to 9, then the description. Longer values are not cut, so the columns shift.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim ozs As String = Ounces.ToString & "oz"
        Dim vl As String = "$" & Value.ToString

        Return ozs.PadRight(6) & vl.PadRight(9) & CustomsDescription

    End Function

End Class
