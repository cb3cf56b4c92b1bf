' Holds one parcel content entry (customs category, description, value and ounces) and round-trips
' it through a PARCELCONTENT XML fragment. ToXml writes the fragment. fromXml parses a document
' and walks it through examine_Node, and Load_Node fills the backing fields from leaf elements
' whose parent block matches the requested index.
Imports System.Xml

<Serializable()> _
 Public Class ParcelContent
  Implements ICloneable

  Public Property CustomsCategoryArticle As String
  Public Property CustomsDescription As String
  Public Property Value As Double
  Public Property Ounces As Double
  ''' <summary>
  ''' Creates a new object that is a deep copy of the current instance.
  ''' </summary>
  ''' <returns>A new object that is a deep copy of this instance.</returns>
  Public Function Clone() As Object Implements System.ICloneable.Clone
    Return Me.MemberwiseClone()
  End Function

  ''' <summary>
  ''' An empty objectName leaves out the name attribute, so fromXml later matches that block only
  ''' with an empty index.
  ''' </summary>
  Public Function ToXml(ByRef objectName As String) As String
    Dim returnString As String

    If "" <> objectName Then
      returnString = "<PARCELCONTENT name='" & fixXml(objectName) & "'>" & Environment.NewLine
    Else
      returnString = "<PARCELCONTENT>" & Environment.NewLine
    End If

    ' Only the two text fields go through fixXml; the numbers are joined in as they are.
    returnString &= "<mvarCustomsCategoryArticle>" & fixXml(Me._CustomsCategoryArticle) & "</mvarCustomsCategoryArticle>" & Environment.NewLine
    returnString &= "<mvarCustomsDescription>" & fixXml(Me._CustomsDescription) & "</mvarCustomsDescription>" & Environment.NewLine
    returnString &= "<mvarValue>" & Me._Value & "</mvarValue>" & Environment.NewLine
    returnString &= "<mvarOunces>" & Me._Ounces & "</mvarOunces>" & Environment.NewLine

    returnString &= "</PARCELCONTENT>"

    Return returnString
  End Function

  ''' <summary>
  ''' Ampersands are replaced before quotes and angle brackets so the ampersand in each new
  ''' entity is not escaped a second time.
  ''' </summary>
  Private Function fixXml(ByRef xml As String) As String
    Return Replace(Replace(Replace(Replace(xml, "&", "&amp;"), """", "&quot;"), "<", "&lt;"), ">", "&gt;")
  End Function

  Public Function fromXml(ByRef xml As String, ByRef index As String) As Boolean
    Try
      Dim xDoc As XmlDocument = New XmlDocument
      xDoc.LoadXml(xml)
      Dim rootNode As XmlElement = xDoc.DocumentElement
      Return examine_Node(rootNode, index)

    Catch ex As XmlException
      Return False
    End Try
  End Function

  Private Function examine_Node(ByRef parentNode As XmlElement, ByRef index As String) As Boolean
    Dim examine_this_node As XmlElement
    Dim returnValue As Boolean = False

    For Each examine_this_node In parentNode.ChildNodes
      ' An element with more than one child node is searched recursively, and one with zero or one
      ' child is tried as a field; the Or keeps True once any leaf has loaded.
      If examine_this_node.ChildNodes.Count > 1 Then
        returnValue = returnValue Or examine_Node(examine_this_node, index)
      Else
        returnValue = returnValue Or Load_Node(examine_this_node, index)
      End If
    Next

    Return returnValue
  End Function

  Private Function Load_Node(ByRef node As XmlElement, ByRef index As String) As Boolean
    If "PARCELCONTENT" = UCase(node.ParentNode.Name) Then
      ' Several blocks in one document are told apart by their parent's first attribute, and a
      ' parent without attributes counts as the empty index.
      If If(node.ParentNode.Attributes.Count = 0, "", node.ParentNode.Attributes(0).InnerText) = index Then
        Select Case UCase(node.Name)
          Case "MVARCUSTOMSCATEGORYARTICLE" : _CustomsCategoryArticle = node.InnerText
          Case "MVARCUSTOMSDESCRIPTION" : _CustomsDescription = node.InnerText
          Case "MVARVALUE" : _Value = GetAnyNumber(node.InnerText)
          Case "MVAROUNCES" : _Ounces = GetAnyNumber(node.InnerText)
        End Select
        ' Any child of a matching block returns True, even a tag no case handles.
        Return True
      End If
    End If
    Return False
  End Function

  Public Overrides Function ToString() As String
    Dim numbers As String = Me.Ounces.ToString & "oz"
    Dim money As String = "$" & Me.Value.ToString
    ' PadRight never truncates: Ounces 2 and Value 15 give "2oz   $15      " before the
    ' description, and longer values push the later columns right.
    Return numbers.PadRight(6) & money.PadRight(9) & Me.CustomsDescription
  End Function
End Class
