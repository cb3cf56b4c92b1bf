' Holds one company's name, contact, address and mailing-identifier fields as public serializable
' fields, each mirrored by a property over the same field. examine_Node and load_Node fill the
' fields from XML: examine_Node walks an element's children, descending into any child that has
' more than one child node and passing every other child to load_Node. load_Node copies a child's
' URL-decoded inner text into the field whose name matches the element name, provided the parent
' element is named USCOMPANY and, when objectName is not empty, the parent's first attribute name
' equals objectName.
Option Compare Text
Imports System.Xml

<Serializable()>
Public Class UScompany
    ''' <summary>
    ''' The properties below read and write these same fields, so setting either one changes both.
    ''' </summary>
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
    Public mvarPAFID As String

    Private Sub examine_Node(ByRef parentNode As XmlElement, ByRef objectName As String)
        Dim node As XmlElement
        ' The loop variable is XmlElement, so a text, comment or whitespace child at this level
        ' raises an invalid cast instead of being skipped.
        For Each node In parentNode.ChildNodes
            ' An element with one child counts as a leaf: a USCOMPANY holding several fields is
            ' descended into and its fields loaded, but a USCOMPANY holding exactly one field is
            ' itself passed to load_Node, where its own parent is checked for the USCOMPANY name
            ' instead, so that field is not loaded.
            If node.ChildNodes.Count > 1 Then
                examine_Node(node, objectName)
            Else
                load_Node(node, objectName)
            End If
        Next
    End Sub


    Private Sub load_Node(ByRef node As XmlElement, ByRef objectName As Object)
        Dim doIt As Boolean = False

        ' Attributes(0) is read only when the parent has attributes; a parent without attributes
        ' matches only an empty objectName, and Nothing counts as empty. Only the first
        ' attribute's name is compared, never its value: with objectName "billing", a USCOMPANY
        ' parent whose first attribute is billing="x" matches and one whose first attribute is
        ' shipping="x" does not.
        If (node.ParentNode.Attributes.Count <> 0) _
        Then
            If (UCase(node.ParentNode.Name) = "USCOMPANY") And ((objectName = "") Or (objectName = node.ParentNode.Attributes(0).Name)) Then
                doIt = True
            End If
        ElseIf (UCase(node.ParentNode.Name) = "USCOMPANY") And (objectName = "") Then
            doIt = True
        End If

        If doIt Then
            ' Element names are upper-cased before matching, so "mvarCity" and "MVARCITY" both
            ' fill mvarCity; any other name is ignored, and an empty element passes an empty
            ' string to URLDecode.
            Select Case UCase(node.Name)
                Case "MVARCOMPANYNAME"
                    mvarcompanyName = URLDecode(node.InnerText)
                Case "MVARCONTACTNAME"
                    mvarcontactName = URLDecode(node.InnerText)
                Case "MVARADDRESS1"
                    mvarAddress1 = URLDecode(node.InnerText)
                Case "MVARADDRESS2"
                    mvarAddress2 = URLDecode(node.InnerText)
                Case "MVARCITY"
                    mvarCity = URLDecode(node.InnerText)
                Case "MVARSTATEPROVINCE"
                    mvarStateProvince = URLDecode(node.InnerText)
                Case "MVARZIPPOSTAL"
                    mvarZipPostal = URLDecode(node.InnerText)
                Case "MVARCOUNTRY"
                    mvarCountry = URLDecode(node.InnerText)
                Case "MVAREMAIL"
                    mvarEMail = URLDecode(node.InnerText)
                Case "MVARUSPERMITNUMBER"
                    mvarUSPermitNumber = URLDecode(node.InnerText)
                Case "MVARTELEPHONE"
                    mvarTelephone = URLDecode(node.InnerText)
                Case "MVARDUNS"
                    mvarDUNS = URLDecode(node.InnerText)
                Case "MVARMAILERID"
                    mvarMailerID = URLDecode(node.InnerText)
                Case "MVARCRID"
                    mvarCRID = URLDecode(node.InnerText)
                Case "MVARPAFID"
                    mvarPAFID = URLDecode(node.InnerText)
            End Select
        End If
    End Sub

    Public Property MailerID() As String
        Get
            MailerID = mvarMailerID
        End Get
        Set(ByVal Value As String)
            mvarMailerID = Value
        End Set
    End Property
    Public Property DUNS() As String
        Get
            DUNS = mvarDUNS
        End Get
        Set(ByVal Value As String)
            mvarDUNS = Value
        End Set
    End Property
    Public Property Telephone() As String
        Get
            Telephone = mvarTelephone
        End Get
        Set(ByVal Value As String)
            mvarTelephone = Value
        End Set
    End Property
    Public Property USPermitNumber() As String
        Get
            USPermitNumber = mvarUSPermitNumber
        End Get
        Set(ByVal Value As String)
            mvarUSPermitNumber = Value
        End Set
    End Property
    Public Property EMail() As String
        Get
            EMail = mvarEMail
        End Get
        Set(ByVal Value As String)
            mvarEMail = Value
        End Set
    End Property
    Public Property ZipPostal() As String
        Get
            ZipPostal = mvarZipPostal
        End Get
        Set(ByVal Value As String)
            mvarZipPostal = Value
        End Set
    End Property
    Public Property Country() As String
        Get
            Country = mvarCountry
        End Get
        Set(ByVal Value As String)
            mvarCountry = Value
        End Set
    End Property
    Public Property StateProvince() As String
        Get
            StateProvince = mvarStateProvince
        End Get
        Set(ByVal Value As String)
            mvarStateProvince = Value
        End Set
    End Property
    Public Property city() As String
        Get
            city = mvarCity
        End Get
        Set(ByVal Value As String)
            mvarCity = Value
        End Set
    End Property
    Public Property Address2() As String
        Get
            Address2 = mvarAddress2
        End Get
        Set(ByVal Value As String)
            mvarAddress2 = Value
        End Set
    End Property
    Public Property Address1() As String
        Get
            Address1 = mvarAddress1
        End Get
        Set(ByVal Value As String)
            mvarAddress1 = Value
        End Set
    End Property
    Public Property companyName() As String
        Get
            companyName = mvarcompanyName
        End Get
        Set(ByVal Value As String)
            mvarcompanyName = Value
        End Set
    End Property
    Public Property contactName() As String
        Get
            contactName = mvarcontactName
        End Get
        Set(ByVal Value As String)
            mvarcontactName = Value
        End Set
    End Property
    Public Property CRID() As String
        Get
            CRID = mvarCRID
        End Get
        Set(ByVal Value As String)
            mvarCRID = Value
        End Set
    End Property
    Public Property PAFID() As String
        Get
            PAFID = mvarPAFID
        End Get
        Set(ByVal Value As String)
            mvarPAFID = Value
        End Set
    End Property

End Class
