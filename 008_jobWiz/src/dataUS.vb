' Holds a US company's mailing and identification details, and a grouping record with limits and
' linear feet; both classes are serializable. UScompany fills its public fields from XML:
' examine_Node walks the child elements and load_Node assigns each leaf's URL-decoded text to a
' field chosen by the element's name. USGroupingInfo writes itself as a USGROUP XML fragment with
' ToXml. It reads such text back with fromXml, which parses the string and passes it through
' Examine_Node and Load_Node. In both classes an optional object name picks which named parent
' element is loaded.
#Region "Imports"

Imports System.Xml
Imports CanPocadCLI

#End Region

#Region "Data Model"

''' <summary>
''' Every field is public and is also wrapped by a property of the same name without the prefix, so
''' callers may use either form; load_Node writes the fields directly.
''' </summary>
<Serializable>
Public Class UScompany
    Public mvarcompanyName As String
    Public mvarcontactName As String
    Public mvarAddress1 As String
    Public mvarAddress2 As String
    Public mvarCity As String
    Public mvarStateProvince As String
    Public mvarZipPostal As String
    Public mvarCountry As String
    Public mvarEMail As String
    Public mvarUSPermitNumber As String
    Public mvarTelephone As String
    Public mvarDUNS As String
    Public mvarMailerID As String
    Public mvarCRID As String
#Region "XML Section"
    Public mvarPAFID As String

    ''' <summary>
    ''' Descends into any child element that has more than one child node and treats the rest as
    ''' leaves. An element holding only a text node, nothing, or a single nested element therefore
    ''' goes straight to load_Node. Each child node is cast to XmlElement, and objectName is passed
    ''' unchanged to every level.
    ''' </summary>
    Private Sub examine_Node(ByRef parentNode As XmlElement, ByRef objectName As String)
        For Each node As XmlElement In parentNode.ChildNodes
            If node.ChildNodes.Count > 1 Then
                examine_Node(node, objectName)
            Else
                load_Node(node, objectName)
            End If
        Next
    End Sub
    Private Sub load_Node(ByRef node As XmlElement, ByRef objectName As Object)
        Dim load As Boolean = False
        If node.ParentNode.Attributes.Count <> 0 Then
            ' A leaf is loaded only when its parent is a USCOMPANY element and either no name was
            ' requested or the name equals the parent's first attribute, whatever that attribute
            ' is called. For example, objectName "ship" accepts <USCOMPANY name='ship'> but skips
            ' <USCOMPANY name='bill'>.
            If UCase(node.ParentNode.Name) = "USCOMPANY" And (objectName = "" Or objectName = node.ParentNode.Attributes(0).Value) Then
                load = True
            End If
        Else
            ' A USCOMPANY element without attributes is loaded only when the caller passed an
            ' empty name, so a named request never matches an unnamed company.
            If UCase(node.ParentNode.Name) = "USCOMPANY" And objectName = "" Then
                load = True
            End If
        End If
        If load Then
            ' Element names are compared upper-cased, so mvarCity, MVARCITY and mvarcity all fill
            ' the same field. Unknown names are ignored, and fields with no matching element keep
            ' their prior values.
            Select Case UCase(node.Name)
                Case "MVARCOMPANYNAME"
                    Me.mvarcompanyName = URLDecode(node.InnerText)
                Case "MVARCONTACTNAME"
                    Me.mvarcontactName = URLDecode(node.InnerText)
                Case "MVARADDRESS1"
                    Me.mvarAddress1 = URLDecode(node.InnerText)
                Case "MVARADDRESS2"
                    Me.mvarAddress2 = URLDecode(node.InnerText)
                Case "MVARCITY"
                    Me.mvarCity = URLDecode(node.InnerText)

                Case "MVARSTATEPROVINCE"
                    Me.mvarStateProvince = URLDecode(node.InnerText)
                Case "MVARZIPPOSTAL"
                    Me.mvarZipPostal = URLDecode(node.InnerText)
                Case "MVARCOUNTRY"
                    Me.mvarCountry = URLDecode(node.InnerText)
                Case "MVAREMAIL"
                    Me.mvarEMail = URLDecode(node.InnerText)
                Case "MVARUSPERMITNUMBER"
                    Me.mvarUSPermitNumber = URLDecode(node.InnerText)
                Case "MVARTELEPHONE"
                    Me.mvarTelephone = URLDecode(node.InnerText)
                Case "MVARDUNS"
                    Me.mvarDUNS = URLDecode(node.InnerText)
                Case "MVARMAILERID"
                    Me.mvarMailerID = URLDecode(node.InnerText)
                Case "MVARCRID"
                    Me.mvarCRID = URLDecode(node.InnerText)
                Case "MVARPAFID"
                    Me.mvarPAFID = URLDecode(node.InnerText)
            End Select
        End If
    End Sub
#End Region
    ''' <summary>
    ''' These properties read and write the same mvar fields that load_Node fills, so values loaded
    ''' from XML show through them with no extra step.
    ''' </summary>
    Public Property PAFID As String
        Get
            Return Me.mvarPAFID
        End Get
        Set(value As String)
            Me.mvarPAFID = value
        End Set
    End Property
    Public Property CRID As String
        Get
            Return Me.mvarCRID
        End Get
        Set(value As String)
            Me.mvarCRID = value
        End Set
    End Property
    Public Property USPermitNumber As String
        Get
            Return Me.mvarUSPermitNumber
        End Get
        Set(value As String)
            Me.mvarUSPermitNumber = value
        End Set
    End Property
    Public Property Telephone As String
        Get
            Return Me.mvarTelephone
        End Get
        Set(value As String)
            Me.mvarTelephone = value
        End Set
    End Property
    Public Property EMail As String
        Get
            Return Me.mvarEMail
        End Get
        Set(value As String)
            Me.mvarEMail = value
        End Set
    End Property
    Public Property DUNS As String
        Get
            Return Me.mvarDUNS
        End Get
        Set(value As String)
            Me.mvarDUNS = value
        End Set
    End Property
    Public Property MailerID As String
        Get
            Return Me.mvarMailerID
        End Get
        Set(value As String)
            Me.mvarMailerID = value
        End Set
    End Property
    Public Property ZipPostal As String
        Get
            Return Me.mvarZipPostal
        End Get
        Set(value As String)
            Me.mvarZipPostal = value
        End Set
    End Property
    Public Property Country As String
        Get
            Return Me.mvarCountry
        End Get
        Set(value As String)
            Me.mvarCountry = value
        End Set
    End Property
    Public Property StateProvince As String
        Get
            Return Me.mvarStateProvince
        End Get
        Set(value As String)
            Me.mvarStateProvince = value
        End Set
    End Property
    Public Property city As String
        Get
            Return Me.mvarCity
        End Get
        Set(value As String)
            Me.mvarCity = value
        End Set
    End Property
    Public Property Address2 As String
        Get
            Return Me.mvarAddress2
        End Get
        Set(value As String)
            Me.mvarAddress2 = value
        End Set
    End Property
    Public Property Address1 As String
        Get
            Return Me.mvarAddress1
        End Get
        Set(value As String)
            Me.mvarAddress1 = value
        End Set
    End Property
    Public Property contactName As String
        Get
            Return Me.mvarcontactName
        End Get
        Set(value As String)
            Me.mvarcontactName = value
        End Set
    End Property
    Public Property companyName As String
        Get
            Return Me.mvarcompanyName
        End Get
        Set(value As String)
            Me.mvarcompanyName = value
        End Set
    End Property
End Class
''' <summary>
''' A grouping record whose ToXml output and fromXml input share the USGROUP layout, so a record can
''' round-trip through XML text.
''' </summary>
<Serializable>
Public Class USGroupingInfo
    Implements ICloneable

    Public Property GroupName As String
    Public Property Max As Integer
    Public Property Min As Integer
    Public Property LinearFeet As Integer

    ''' <summary>
    ''' Starts with an empty name and zero values, so a record that loads no matching elements still
    ''' has defined values.
    ''' </summary>
    Public Sub New()
        Me.GroupName = ""
        Me.Max = 0
        Me.Min = 0
        Me.LinearFeet = 0
    End Sub

#Region "Methods"

    ''' <summary>
    ''' The instance holds only strings and integers, so the shallow copy gives an independent
    ''' record.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function
    ''' <summary>
    ''' forCSort adds the "mvar" prefix to GroupName, Max and Min but never to LinearFeet. For
    ''' example, objectName "G1" with forCSort True gives &lt;USGROUP name='G1'&gt; followed by
    ''' &lt;mvarGroupName&gt;, &lt;mvarMax&gt;, &lt;mvarMin&gt; and &lt;LinearFeet&gt;, one per
    ''' line. An empty objectName gives a bare &lt;USGROUP&gt;.
    ''' </summary>
    Function ToXml(ByRef objectName As String, ByVal forCSort As Boolean) As String
        Dim varPrefix As String
        If forCSort Then
            varPrefix = "mvar"
        Else
            varPrefix = String.Empty
        End If
        Dim res As String
        If "" <> objectName Then
            res = "<USGROUP name='" & objectName & "'>" & Environment.NewLine
        Else
            res = "<USGROUP>" & Environment.NewLine
        End If
        res &= "<" & varPrefix & "GroupName>" & Me.GroupName & "</" & varPrefix & "GroupName>" & Environment.NewLine
        res &= "<" & varPrefix & "Max>" & Max & "</" & varPrefix & "Max>" & Environment.NewLine
        res &= "<" & varPrefix & "Min>" & Min & "</" & varPrefix & "Min>" & Environment.NewLine
        res &= "<LinearFeet>" & LinearFeet & "</LinearFeet>" & Environment.NewLine
        res &= "</USGROUP>"
        Return res
    End Function
    ''' <summary>
    ''' Returns False only when the text is not well-formed XML. Other exceptions are not caught and
    ''' reach the caller, such as CInt failing on a non-numeric Max. In that case, fields assigned
    ''' earlier in the walk keep their new values.
    ''' </summary>
    Function fromXml(ByRef xml As String, ByRef objectName As String) As Boolean
        Dim res As Boolean = False
        Try
            Dim myXML As New XmlDocument
            myXML.LoadXml(xml)
            Dim parentNode As XmlElement = myXML.DocumentElement
            Examine_Node(parentNode, objectName)
            res = True
        Catch ex As XmlException
            res = False
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Same walk as in UScompany: elements with more than one child node are descended into, and
    ''' every other element is handed to Load_Node with the caller's name.
    ''' </summary>
    Private Sub Examine_Node(ByRef parentNode As XmlElement, ByRef objectName As String)
        For Each node As XmlElement In parentNode.ChildNodes
            If node.ChildNodes.Count > 1 Then
                Examine_Node(node, objectName)
            Else
                Load_Node(node, objectName)
            End If
        Next
    End Sub
    Private Sub Load_Node(ByRef node As XmlElement, ByRef objectName As String)
        Dim load As Boolean
        If node.ParentNode.Attributes.Count <> 0 Then
            ' Unlike UScompany, a name that is Nothing, empty or only whitespace counts as no
            ' name, so the leaves of every USGROUP load. A real name must equal the parent's first
            ' attribute value.
            load = UCase(node.ParentNode.Name) = "USGROUP" AndAlso
                   (String.IsNullOrWhiteSpace(objectName) OrElse objectName = node.ParentNode.Attributes(0).Value)
        Else
            load = UCase(node.ParentNode.Name) = "USGROUP" AndAlso String.IsNullOrWhiteSpace(objectName)
        End If
        If load Then
            Dim NodeName As String = node.Name.ToUpper()
            ' Removing a leading MVAR lets the reader accept both forms ToXml writes:
            ' <mvarMax>7</mvarMax> and <Max>7</Max> both reach the MAX case and set Max to 7.
            If NodeName.StartsWith("MVAR") Then
                NodeName = NodeName.Remove(0, 4)
            End If
            Select Case NodeName
                Case "GROUPNAME"
                    GroupName = node.InnerText
                Case "MAX"
                    ' Text that CInt cannot convert throws instead of leaving the old value in
                    ' place.
                    Max = CInt(node.InnerText)
                Case "MIN"
                    Min = CInt(node.InnerText)
                Case "LINEARFEET"
                    LinearFeet = CInt(node.InnerText)
            End Select
        End If
    End Sub
#End Region

End Class

#End Region
