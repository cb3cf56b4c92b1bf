' Keeps one customer record for the mailing settings. It loads the record from the wlcustomer
' table of the local settings database, and its permits, mailer IDs, PAF IDs and CPC numbers from
' wlcustomerlistmailinginfo, then writes it out as config text or XML fragments. Edits are posted
' as JSON to a settings servlet rather than written locally; on success SynchronizeEnvset
' downloads the customer, mailing-info and seed lists again and rebuilds each cache table by
' deleting and reinserting its rows. The state most methods share is jsonCustomer, whose
' wlcustomerid scopes every mailing-info query and post, so it must be loaded before US values are
' read or added. Shared helpers fill combo boxes from the cached customers, and the nested
' USPermitInfo and USMailerIDInfo hold two-part US values that travel as text joined by a dash.
Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Xml
''' <summary>
''' Marked Serializable so Clone can copy the whole object through BinaryFormatter; every object
''' reachable from the fields must also be serializable or Clone throws.
''' </summary>
<Serializable>
Public Class Customer
    Implements ICloneable

#Region "Private constants"
    ''' <summary>
    ''' Action codes for mailing-info posts. SetCustomerMailingInfoToServer accepts only these three
    ''' and appends M, so A, D and U are sent as AM, DM and UM.
    ''' </summary>
    Private Const ACTION_ADD As String = "A"
    Private Const ACTION_DELETE As String = "D"
    Private Const ACTION_UPDATE As String = "U"

    ''' <summary>
    ''' Codes stored in the type column of wlcustomerlistmailinginfo, one per kind of US value; the
    ''' CPC numbers use their own codes in the CPC Number region.
    ''' </summary>
    Private Const USTYPE_MAILERID As String = "M"
    Private Const USTYPE_PAFID As String = "I"
    Private Const USTYPE_PUBNUMBER As String = "U"
    Private Const USTYPE_PERMITNUMBER As String = "N"
#End Region
#Region "Public constants"
    Public Const US_PERMITHOLDER As String = "permitHolder"
    Public Const US_MAILINGAGENT As String = "mailingAgent"
    Public Const US_PREPAREDFOR As String = "preparedFor"
    ''' <summary>
    ''' Passed to New(String), this text parses as 0, which loads the default software-owner
    ''' customer instead of searching by name.
    ''' </summary>
    Public Const DEFAULT_CUSTOMER As String = "0"
#End Region
#Region "Friend constants"
    ''' <summary>
    ''' Type value that GetCustomersList, GetDefault and LoadCustomerFromServer use to pick the
    ''' software owner; SetDefault writes the same letter inline in its query.
    ''' </summary>
    Friend Const CUSTOMER_TYPE_DEFAULT As String = "I" 'The XML customer type is "Software Owner"
    Friend Const CUSTOMER_TYPE_CUSTOMERS_CUSTOMER As String = "C" 'The XML customer type is "End Customer"
#End Region

    ''' <summary>
    ''' Record as read from the cache or sent to the server. Its wlcustomerid filters every
    ''' mailing-info query, and 0 marks a customer the server does not know, for which
    ''' AddCustomerMailingInfo and the USPAFID setter post nothing.
    ''' </summary>
    Public jsonCustomer As JSONCustomer

#Region "Shared properties"
    Public Property Address As String
    Public Property City As String
    Public Property ProvState As String
    Public Property PCZip As String
    Public Property Country As String
    Public Property Telephone As String
    Public Property Email As String
    Public Property ContractCPCNumber As String 'Concatenated Contracted CPC nummber from Canada Post
    Public Property CPCNumber As String
    Public Property CustomerName As String
    Public Property ContactName As String
    Public Property WLCustomerID As String

    ''' <summary>
    ''' The backing list _USMailerIDs is replaced as a whole by SetMemberVariables and ClearValues;
    ''' outside those, items are added one at a time through the USMailerID setter.
    ''' </summary>
    Public ReadOnly Property USMailerIDs As List(Of USMailerIDInfo)
    ''' <summary>
    ''' Position of the selected mailer ID in USMailerIDs, with -1 meaning none. SetMemberVariables
    ''' sets it to 0 directly, bypassing the setter, so loading from the cache posts nothing.
    ''' </summary>
    Private indexUSMailerID As Integer
    Public Property USMailerID As USMailerIDInfo
        Get
            ' A negative index gives Nothing. An index past the end is first pulled back to the
            ' last item, so index 3 with two items becomes 1.
            If indexUSMailerID < 0 Then
                Return Nothing
            Else
                If indexUSMailerID >= USMailerIDs.Count Then indexUSMailerID = USMailerIDs.Count - 1
                Return USMailerIDs(indexUSMailerID)
            End If
        End Get
        Set(value As USMailerIDInfo)
            ' Assigning Nothing only deselects; the list keeps every item.
            If value Is Nothing Then
                indexUSMailerID = -1
            Else
                ' Contains and IndexOf use the value Equals of USMailerIDInfo, so another instance
                ' with the same MailerID and CRID selects the existing entry instead of adding a
                ' duplicate.
                If Not USMailerIDs.Contains(value) Then
                    _USMailerIDs.Add(value)
                    ' A new, fully filled value is also posted to the server with sync, which runs
                    ' SynchronizeEnvset. Blank or half-filled values stay in memory only, and
                    ' nothing is posted while wlcustomerid is 0.
                    If value.IsFilled Then
                        AddUSPSMailerID(value)
                    End If
                End If
                indexUSMailerID = USMailerIDs.IndexOf(value)
            End If
        End Set
    End Property

    Public ReadOnly Property USPermits As List(Of USPermitInfo)
    ''' <summary>
    ''' Same selection scheme as the mailer ID: -1 means none, and SetMemberVariables sets 0
    ''' directly without posting.
    ''' </summary>
    Private indexUSPermit As Integer
    Public Property USPermit As USPermitInfo
        Get
            If indexUSPermit < 0 Then
                Return Nothing
            Else
                If indexUSPermit >= USPermits.Count Then indexUSPermit = USPermits.Count - 1
                Return USPermits(indexUSPermit)
            End If
        End Get
        Set(value As USPermitInfo)
            If value Is Nothing Then
                indexUSPermit = -1
            Else
                ' Equality compares PermitNumber and PermitZip, so an equal permit reselects the
                ' stored one. Only a new permit with both parts filled is posted to the server.
                If Not USPermits.Contains(value) Then
                    _USPermits.Add(value)
                    If value.IsFilled Then
                        AddUSPSPermitNumber(value)
                    End If
                End If
                indexUSPermit = USPermits.IndexOf(value)
            End If
        End Set
    End Property
    Public ReadOnly Property USPAFIDs As List(Of String)
    ''' <summary>
    ''' Selected PAF ID position; unlike the other two lists, SetMemberVariables leaves it untouched
    ''' when the cached PAF list is empty.
    ''' </summary>
    Private indexUSPAFID As Integer
    Public Property USPAFID As String
        Get
            ' Returns an empty string rather than Nothing when no PAF ID is selected.
            If indexUSPAFID < 0 Then
                Return String.Empty
            Else
                If indexUSPAFID >= USPAFIDs.Count Then indexUSPAFID = USPAFIDs.Count - 1
                ' Second check for an empty list, where clamping leaves the index at -1 and
                ' indexing would fail.
                If indexUSPAFID < 0 Then
                    Return String.Empty
                End If
                Return USPAFIDs(indexUSPAFID)
            End If
        End Get
        Set(value As String)
            ' Blank or whitespace text deselects without removing anything from the list.
            If String.IsNullOrWhiteSpace(value) Then
                indexUSPAFID = -1
            Else
                If Not USPAFIDs.Contains(value) Then
                    _USPAFIDs.Add(value)
                    ' Unlike the mailer and permit setters, the post depends only on the customer
                    ' having a server ID; any non-blank text that reaches here is posted as a PAF
                    ' ID.
                    If jsonCustomer.wlcustomerid <> 0 Then
                        AddUSPSPAFID(value)
                    End If
                End If
                indexUSPAFID = USPAFIDs.IndexOf(value)
            End If
        End Set
    End Property
    Public Property TOUSID As String
    Public Property CpcExpireDate As String
    Public ReadOnly Property CUSTOMER_MAILING_INFO_TABLE1 As String
    Public Property Officeofdeposit As String
    Public Property Officepc As String
    Public Property Officesitenumber As String
    Public Property TaxRate As Double
    ''' <summary>
    ''' Multi-line display summary. The CPC Number line shows ContractCPCNumber, not CPCNumber, and
    ''' PAF IDs are left out; an empty string is shown when no permit or mailer ID is selected.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "Customer:    " & CustomerName & vbCrLf &
        "Contact:     " & ContactName & vbCrLf &
        "Address:     " & Address & vbCrLf &
        "City:        " & City & vbCrLf &
        "Prov/State:  " & ProvState & vbCrLf &
        "Postal/Zip:  " & PCZip & vbCrLf &
        "Country:     " & Country & vbCrLf &
        "Telephone:   " & Telephone & vbCrLf &
        "Email:       " & Email & vbCrLf &
        "CPC Number:  " & ContractCPCNumber & vbCrLf &
        "CPC TOUSID:  " & TOUSID & vbCrLf &
        "US Permit:   " & If(USPermit Is Nothing, "", USPermit.ToString) & vbCrLf &
        "US MailerID: " & If(USMailerID Is Nothing, "", USMailerID.ToString)
    End Function
#End Region

#Region "Public Subs"
    ''' <summary>
    ''' Lists the default company first, then the customers' customers. The combo text is set to the
    ''' default company only when a name is given, and a customer whose name equals inCustName then
    ''' overwrites it: a listed customer's name selects that customer, an unknown name shows the
    ''' default company, and a blank name leaves the text alone.
    ''' </summary>
    Public Shared Sub FillComboBoxCompanyAndCustomerAndSet(ByRef cmb As ComboBox, ByRef inCustName As String, Optional clear As Boolean = True)
        If clear Then cmb.Items.Clear()
        FillComboBoxCompanyAndSet(cmb, Not String.IsNullOrWhiteSpace(inCustName), False)
        FillComboBoxAndSet(cmb, inCustName, False)
    End Sub
    ''' <summary>
    ''' Same order without selecting anything. clear applies only here; the inner calls pass False
    ''' so the two lists accumulate.
    ''' </summary>
    Public Shared Sub FillComboBoxCompanyAndCustomer(ByRef cmb As ComboBox, Optional clear As Boolean = True)
        If clear Then cmb.Items.Clear()
        FillComboBoxCompany(cmb, False)
        FillComboBox(cmb, False)
    End Sub
    Public Shared Sub FillComboBox(ByRef cmb As ComboBox, Optional clear As Boolean = True)
        If clear Then cmb.Items.Clear()
        FillComboBoxAndSet(cmb, "", False)
    End Sub
    ''' <summary>
    ''' Fills from the cached type C customers in name order, optionally choosing the one named
    ''' inCustName.
    ''' </summary>
    Public Shared Sub FillComboBoxAndSet(ByRef cmb As ComboBox, ByRef inCustName As String, Optional clear As Boolean = True, Optional addEUID As Boolean = False)
        If clear Then cmb.Items.Clear()
        For Each l As JSONCustomer In Customer.GetAllCustomerOfCustomer()
            ' In EUID mode only customers with a non-blank tousid are listed. Each item is the ID
            ' padded or cut to 12 characters, a tab, then the name with tabs removed, so exactly
            ' one tab splits the two parts; a five-character ID gains seven spaces.
            If addEUID Then
                If Not String.IsNullOrWhiteSpace(l.tousid) Then
                    cmb.Items.Add(Left(l.tousid & Space(40), 12) & vbTab & l.customername.Replace(vbTab, ""))
                End If
            Else
                cmb.Items.Add(l.customername)
            End If
            ' Selection needs an exact name match; a blank inCustName never selects.
            If inCustName <> "" And inCustName = l.customername Then cmb.Text = l.customername
        Next
    End Sub
    Public Shared Sub FillComboBoxCompany(ByRef cmb As ComboBox, Optional clear As Boolean = True)
        If clear Then cmb.Items.Clear()
        FillComboBoxCompanyAndSet(cmb, False, False)
    End Sub
    ''' <summary>
    ''' Adds only the first software-owner record in name order, if there is one; setText also puts
    ''' its name in the combo text.
    ''' </summary>
    Public Shared Sub FillComboBoxCompanyAndSet(ByRef cmb As ComboBox, ByRef setText As Boolean, clear As Boolean)
        If clear Then cmb.Items.Clear()
        Dim l As JSONCustomer = GetDefault()
        If l IsNot Nothing Then
            cmb.Items.Add(l.customername)
            If setText Then cmb.Text = l.customername
        End If
    End Sub
    ''' <summary>
    ''' Key=value lines for a config file, each ending with the newline AppendLine adds. The prefix
    ''' depends on mailOnBehalf, and the first two keys have no underscore, so a normal customer
    ''' gives CUSTOMERNAME= and CUSTOMERNUMBER= but CUSTOMER_CITY=.
    ''' </summary>
    Public Function WriteConfigFileString(mailOnBehalf As Boolean) As String
        Dim prefix As String
        If mailOnBehalf Then
            prefix = "MAILONBEHALF"
        Else
            prefix = "CUSTOMER"
        End If
        Dim sb As StringBuilder = New StringBuilder
        sb.AppendLine(prefix & "NAME=" & CustomerName)
        sb.AppendLine(prefix & "NUMBER=" & CPCNumber)
        sb.AppendLine(prefix & "_CONTRACT_NUMBER=" & ContractCPCNumber)
        sb.AppendLine(prefix & "_ADDRESS=" & Address)
        sb.AppendLine(prefix & "_CITY=" & City)
        sb.AppendLine(prefix & "_PROV_STATE=" & ProvState)
        sb.AppendLine(prefix & "_PC_ZIP=" & PCZip)
        sb.AppendLine(prefix & "_COUNTRY=" & Country)
        sb.AppendLine(prefix & "_TOUSID=" & TOUSID)
        sb.AppendLine(prefix & "_TELEPHONE=" & Telephone)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' US variant. Keys are appended directly to CustomerPrefix, so any separator must be part of
    ''' it. ADDRESS2 is always written empty, the permit and mailer values come from the selected
    ''' entries or are empty, and PAFID is the selected PAF ID or empty.
    ''' </summary>
    Public Function WriteConfigFileUSString(CustomerPrefix As String) As String
        Dim sb As StringBuilder = New StringBuilder
        sb.AppendLine(CustomerPrefix & "COMPANY_NAME=" & CustomerName)
        sb.AppendLine(CustomerPrefix & "ADDRESS1=" & Address)
        sb.AppendLine(CustomerPrefix & "ADDRESS2=" & "")
        sb.AppendLine(CustomerPrefix & "CITY=" & City)
        sb.AppendLine(CustomerPrefix & "STATE_PROVINCE=" & ProvState)
        sb.AppendLine(CustomerPrefix & "ZIP_POSTAL=" & PCZip)
        sb.AppendLine(CustomerPrefix & "EMAIL=" & Email)
        sb.AppendLine(CustomerPrefix & "TELEPHONE=" & Telephone)
        sb.AppendLine(CustomerPrefix & "US_PERMIT_NUMBER=" & If(USPermit Is Nothing, "", USPermit.PermitNumber))
        sb.AppendLine(CustomerPrefix & "US_PERMIT_ZIP=" & If(USPermit Is Nothing, "", USPermit.PermitZip))
        sb.AppendLine(CustomerPrefix & "MAILERID=" & If(USMailerID Is Nothing, "", USMailerID.MailerID))
        sb.AppendLine(CustomerPrefix & "CRID=" & If(USMailerID Is Nothing, "", USMailerID.CRID))
        sb.AppendLine(CustomerPrefix & "PAFID=" & USPAFID)
        Return sb.ToString
    End Function
    ''' <summary>
    '''add item to XML doc
    ''' </summary>
    Public Function ToXML(ByVal objectName As String) As String
        'Converts to customer record to Xml formatted string
        Dim cust As String = "<" & objectName & "_CUSTOMERID>" & WLCustomerID & "</" & objectName & "_CUSTOMERID>" & Environment.NewLine &
"<" & objectName & "_USMAILERIDINFO>" & If(USMailerID Is Nothing, "", USMailerID.ToString) & "</" & objectName & "_USMAILERIDINFO>" & Environment.NewLine &
"<" & objectName & "_USPERMITINFO>" & If(USPermit Is Nothing, "", USPermit.ToString) & "</" & objectName & "_USPERMITINFO>"
        ' The result is element fragments without a root, which the caller must wrap. A customer
        ' with a WLCustomerID is written as its ID plus the selected US values, and FromXml
        ' reloads the rest from the cache. A customer without one also carries name, contact,
        ' address, email, telephone and PAF ID, passed through URLEncode, which Load_Node reverses
        ' with URLDecode.
        If String.IsNullOrWhiteSpace(WLCustomerID) Then
            cust &= Environment.NewLine & "<" & objectName & "_COMPANYNAME>" & URLEncode(CustomerName) & "</" & objectName & "_COMPANYNAME>"
            cust &= Environment.NewLine & "<" & objectName & "_CONTACTNAME>" & URLEncode(ContactName) & "</" & objectName & "_CONTACTNAME>"
            cust &= Environment.NewLine & "<" & objectName & "_ADDRESS>" & URLEncode(Address) & "</" & objectName & "_ADDRESS>"
            cust &= Environment.NewLine & "<" & objectName & "_CITY>" & URLEncode(City) & "</" & objectName & "_CITY>"
            cust &= Environment.NewLine & "<" & objectName & "_STATEPROVINCE>" & URLEncode(ProvState) & "</" & objectName & "_STATEPROVINCE>"
            cust &= Environment.NewLine & "<" & objectName & "_ZIPPOSTAL>" & URLEncode(PCZip) & "</" & objectName & "_ZIPPOSTAL>"
            cust &= Environment.NewLine & "<" & objectName & "_COUNTRY>" & URLEncode(Country) & "</" & objectName & "_COUNTRY>"
            cust &= Environment.NewLine & "<" & objectName & "_EMAIL>" & URLEncode(Email) & "</" & objectName & "_EMAIL>"
            cust &= Environment.NewLine & "<" & objectName & "_TELEPHONE>" & URLEncode(Telephone) & "</" & objectName & "_TELEPHONE>"
            cust &= Environment.NewLine & "<" & objectName & "_PAFID>" & URLEncode(USPAFID) & "</" & objectName & "_PAFID>"
        End If
        Return cust
    End Function
    ''' <summary>
    ''' Tries the new layout first, where FromNewXml returns the highest customer ID found. With an
    ''' ID above 0 the customer is reloaded from the cache and only the parsed mailer ID and permit
    ''' are selected; if CustomerName is blank after that lookup, the default customer is loaded
    ''' instead. Otherwise the text is parsed again the old way, falling back to the default when it
    ''' is not XML. Always returns True.
    ''' </summary>
    Public Function FromXml(ByRef xml As String, ByVal objectName As String) As Boolean
        Dim permit As New USPermitInfo()
        Dim mailerid As New USMailerIDInfo()
        ' objectName is upper-cased because Load_Node compares it with the upper-cased element
        ' name; otherwise the prefixed cases would never match.
        Dim retval As Integer = FromNewXml(xml, objectName.ToUpper, permit, mailerid)
        If retval > 0 Then
            SetCustomerById(retval)
            If String.IsNullOrWhiteSpace(CustomerName) Then
                SetDefault()
            Else
                USMailerID = mailerid
                USPermit = permit
            End If
        Else
            If Not FromOldXml(xml, objectName) Then
                SetDefault()
            End If
            ' Values already selected by FromOldXml win. The first pass's mailer ID and permit are
            ' used only when the current one is Nothing or blank and theirs is not.
            If (USMailerID Is Nothing OrElse USMailerID.IsEmpty) And Not mailerid.IsEmpty Then USMailerID = mailerid
            If (USPermit Is Nothing OrElse USPermit.IsEmpty) And Not permit.IsEmpty Then USPermit = permit
        End If
        Return True
    End Function

    ''' <summary>
    ''' Any failure, including text that is not XML, gives -1, so FromXml takes the old-layout path.
    ''' </summary>
    Private Function FromNewXml(ByVal xml As String, ByVal objectName As String, ByRef permit As USPermitInfo, ByRef mailerID As USMailerIDInfo) As Integer
        Try
            Dim doc As New XmlDocument
            doc.LoadXml(xml)
            Return Examine_Node(doc.DocumentElement, objectName, permit, mailerID)
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Address is reset first because MVARADDRESS1 and MVARADDRESS2 are appended to it. Values are
    ''' written onto this object as elements are visited, then the parsed permit and mailer ID are
    ''' selected through the setters. Only XmlException gives False, and objectName is used as
    ''' passed, so its prefixed cases match only when it is already upper case.
    ''' </summary>
    Private Function FromOldXml(ByVal xml As String, ByVal objectName As String) As Boolean
        'Copies record in XML to member variables
        Dim rc As Boolean
        Dim permit As New USPermitInfo
        Dim mailerID As New USMailerIDInfo
        Try
            Dim doc As New XmlDocument
            doc.LoadXml(xml)
            Address = String.Empty
            Examine_Node(doc.DocumentElement, objectName, permit, mailerID)
            USPermit = permit
            USMailerID = mailerID
            rc = True
        Catch ex As XmlException
            rc = False
        End Try
        Return rc
    End Function

    ''' <summary>
    ''' Walks child elements depth first. An element with more than one child node is recursed into;
    ''' one with zero or one child, typically a single text node, is loaded as a leaf. Returns the
    ''' highest value any counted Load_Node call gave: a customer ID, 0 for any other leaf, or -1
    ''' when nothing was counted.
    ''' </summary>
    Private Function Examine_Node(ByVal parentNode As System.Xml.XmlElement, ByVal objectName As String, ByRef permit As USPermitInfo, ByRef mailerID As USMailerIDInfo) As Integer
        Dim highCustID As Integer = -1
        For Each elem As XmlElement In parentNode.ChildNodes
            If elem.ChildNodes.Count > 1 Then
                'The node contains child nodes, so call this procedure recursively to handle the child nodes
                Dim newcustid As Integer = Examine_Node(elem, objectName, permit, mailerID)
                If newcustid > highCustID Then highCustID = newcustid
            Else
                'The node can be loaded directly
                If parentNode.Name = Le("USCOMPANY") AndAlso objectName = parentNode.GetAttribute("name") Then

                    ' Leaves directly under the matching named company element are loaded, but
                    ' their return value is ignored, so a customer ID there does not raise
                    ' highCustID.
                    Load_Node(elem, objectName, permit, mailerID)
                Else
                    Dim custID As Integer = Load_Node(elem, objectName, permit, mailerID)
                    If custID > highCustID Then highCustID = custID
                End If
            End If
        Next
        Return highCustID
    End Function
    ''' <summary>
    ''' Applies one leaf to this customer, or to the permit and mailer ID passed by reference, keyed
    ''' on the upper-cased element name. Two layouts are accepted: MVAR-prefixed names and the
    ''' objectName-prefixed names that ToXML writes. Only the _CUSTOMERID case returns a non-zero
    ''' value, read with GetAnyInteger; unknown names are ignored and give 0.
    ''' </summary>
    Private Function Load_Node(ByVal node As System.Xml.XmlElement, ByVal objectName As String, ByRef permit As USPermitInfo, ByRef mailerID As USMailerIDInfo) As Integer
        Select Case node.Name.ToUpper()
            Case "MVARCOMPANYNAME"
                CustomerName = URLDecode(node.InnerText)
            Case "MVARCONTACTNAME"
                ContactName = URLDecode(node.InnerText)
            ' Both address lines are appended without a separator, so 12 Main St and Unit 4 become
            ' 12 Main StUnit 4.
            Case "MVARADDRESS1"
                Address &= URLDecode(node.InnerText)
            Case "MVARADDRESS2"
                Address &= URLDecode(node.InnerText)
            Case "MVARCITY"
                City = URLDecode(node.InnerText)
            Case "MVARSTATEPROVINCE"
                ProvState = URLDecode(node.InnerText)
            Case "MVARZIPPOSTAL"
                PCZip = URLDecode(node.InnerText)
            Case "MVARCOUNTRY"
                Country = URLDecode(node.InnerText)
            Case "MVAREMAIL"
                Email = URLDecode(node.InnerText)
            Case "MVARUSPERMITNUMBER"
                permit.PermitNumber = URLDecode(node.InnerText)
            Case "MVARUSPERMITZIP"
                permit.PermitZip = URLDecode(node.InnerText)
            Case "MVARTELEPHONE"
                Telephone = URLDecode(node.InnerText)
            Case "MVARMAILERID"
                mailerID.MailerID = URLDecode(node.InnerText)
            Case "MVARCRID"
                mailerID.CRID = URLDecode(node.InnerText)
            Case "MVARPAFID"
                ' Goes through the USPAFID setter, so a new PAF ID is added to the list and, for a
                ' customer with a server ID, posted to the server.
                USPAFID = URLDecode(node.InnerText)

            Case objectName & "_CUSTOMERID"
                Return GetAnyInteger(node.InnerText)
            Case objectName & "_USMAILERIDINFO"
                ' Parses the dash-joined MailerID-CRID text that ToXML writes; the permit case
                ' below reads PermitNumber-PermitZip the same way.
                mailerID.FromString(node.InnerText)
            Case objectName & "_USPERMITINFO"
                permit.FromString(node.InnerText)
            Case objectName & "_COMPANYNAME"
                CustomerName = URLDecode(node.InnerText)
            Case objectName & "_CONTACTNAME"
                ContactName = URLDecode(node.InnerText)
            Case objectName & "_ADDRESS"
                Address = URLDecode(node.InnerText)
            Case objectName & "_CITY"
                City = URLDecode(node.InnerText)
            Case objectName & "_STATEPROVINCE"
                ProvState = URLDecode(node.InnerText)
            Case objectName & "_ZIPPOSTAL"
                PCZip = URLDecode(node.InnerText)
            Case objectName & "_COUNTRY"
                Country = URLDecode(node.InnerText)
            Case objectName & "_EMAIL"
                Email = URLDecode(node.InnerText)
            Case objectName & "_TELEPHONE"
                Telephone = URLDecode(node.InnerText)
            Case objectName & "_PAFID"
                USPAFID = URLDecode(node.InnerText)

        End Select
        Return 0
    End Function
    ''' <summary>
    ''' Loads a customer from the cache either by row position or, with id -1, by the current
    ''' CustomerName. A second query loads the full record through SetMemberVariables. Returns True
    ''' only when that record was found; errors are reported through GenericException and give
    ''' False.
    ''' </summary>
    Public Function SetRecordSet(ByVal id As Short) As Boolean
        'Copies record from .MDB to member variables
        Dim found As Boolean = False
        Dim ok As Boolean
        Dim custName As String = ""
        Dim custID As Integer
        Try

            Using envDB As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                If envDB Is Nothing Then Return False

                If envDB.DoesTableExist("wlcustomer") = False Then Return False
                If id <> -1 Then
                    Try
                        Dim command As OleDbCommand = New OleDbCommand()
                        command.Connection = envDB.connection
                        command.CommandText = "Select * FROM wlcustomer"
                        Using envRS As OleDbDataReader = command.ExecuteReader
                            Do While envRS.HasRows
                                envRS.Read()
                                ' custID counts rows from 0 until it equals id, then holds that
                                ' row's own wlcustomerid, or -1 with the row's name when FV gives
                                ' Nothing for the ID; id 2 stops on the third row the reader
                                ' returns.
                                If custID = id Then
                                    If FV(envRS, "wlcustomerid") Is Nothing Then
                                        custName = FVS(envRS, "CustomerName")
                                        custID = -1
                                    Else
                                        custName = ""
                                        custID = FVI(envRS, "wlcustomerid")
                                    End If
                                    found = True
                                    Exit Do
                                Else
                                    custID += 1
                                End If
                            Loop
                        End Using
                    Catch ex As Exception
                        found = False
                        Exit Try
                    End Try
                End If


                ' id -1 skips the position scan and searches by the name already on this object.
                If id = -1 Then
                    custID = -1
                    custName = CustomerName
                End If
                If found Or id = -1 Then
                    Try
                        Dim Sql As String
                        If custID = -1 Then
                            ' Apostrophes are doubled so a name containing one stays inside the
                            ' SQL literal.
                            Sql = "Select * FROM wlcustomer WHERE CustomerName = '" & Replace(custName, "'", "''") & "'"
                        Else
                            Sql = "SELECT * FROM wlcustomer WHERE wlcustomerid = " & custID
                        End If
                        Dim command As OleDbCommand = New OleDbCommand()
                        command.Connection = envDB.connection
                        command.CommandText = Sql
                        Using envRS As OleDbDataReader = command.ExecuteReader
                            If envRS.HasRows Then
                                envRS.Read()
                                found = True
                                SetMemberVariables(envDB, envRS)
                            End If
                        End Using
                    Catch ex As Exception
                        ok = GenericException(ex, Le("IADD:23017"), ex.Message, "iAddress™")
                        Return False
                    End Try
                End If
            End Using
        Catch ex As Exception
            ok = GenericException(ex, Le("IADD:23018"), ex.Message, "iAddress™")
            found = False
        End Try
        Return found
    End Function

    ''' <summary>
    ''' Mailer IDs are posted as their MailerID-CRID text. The plain versions resync the cache after
    ''' each post; the Batch versions skip SynchronizeEnvset, so after a batch the caller must run
    ''' it once or the local tables stay behind the server.
    ''' </summary>
    Friend Sub AddUSPSMailerID(val As USMailerIDInfo)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_MAILERID, val.ToString, "", "", True)
    End Sub
    Friend Sub AddUSPSMailerIDBatch(Val As USMailerIDInfo)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_MAILERID, Val.ToString, "", "", False)
    End Sub
    ''' <summary>
    ''' Deletion needs the cached record, found by type and exact text. When the cache has no match,
    ''' SetCustomerMailingInfoToServer returns Record not found without posting, and that result is
    ''' discarded here.
    ''' </summary>
    Friend Sub DeleteUSPSMailerID(val As USMailerIDInfo)
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecord(USTYPE_MAILERID, val.ToString)
        SetCustomerMailingInfoToServer(info, ACTION_DELETE, True)
    End Sub
    ''' <summary>
    ''' Permits are posted as PermitNumber-PermitZip text, with the same sync and lookup rules as
    ''' the mailer ID methods above.
    ''' </summary>
    Friend Sub AddUSPSPermitNumber(val As USPermitInfo)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PERMITNUMBER, val.ToString, "", "", True)
    End Sub
    Friend Sub AddUSPSPermitNumberBatch(val As USPermitInfo)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PERMITNUMBER, val.ToString, "", "", False)
    End Sub
    Friend Sub DeleteUSPSPermitNumber(val As USPermitInfo)
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecord(USTYPE_PERMITNUMBER, val.ToString)
        SetCustomerMailingInfoToServer(info, ACTION_DELETE, True)
    End Sub

    ''' <summary>
    ''' PAF IDs are posted as given; AddCustomerMailingInfo trims surrounding spaces.
    ''' </summary>
    Friend Sub AddUSPSPAFID(val As String)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PAFID, val, "", "", True)
    End Sub
    Friend Sub AddUSPSPAFIDBatch(val As String)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PAFID, val, "", "", False)
    End Sub
    Friend Sub DeleteUSPSPAFID(val As String)
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecord(USTYPE_PAFID, val)
        SetCustomerMailingInfoToServer(info, ACTION_DELETE, True)
    End Sub

    ''' <summary>
    ''' Publications store the number in value and the title and frequency in their own columns,
    ''' matching what AddCustomerMailingInfoToCache writes back.
    ''' </summary>
    Friend Sub AddUSPSPublication(pubTitle As String, pubNumber As String, IssueFrequency As String)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PUBNUMBER, pubNumber, pubTitle, IssueFrequency, True)
    End Sub
    Friend Sub AddUSPSPublicationBatch(pubTitle As String, pubNumber As String, IssueFrequency As String)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PUBNUMBER, pubNumber, pubTitle, IssueFrequency, False)
    End Sub
    ''' <summary>
    ''' Publications are deleted by cached record id, converted from text with GetAnyInteger, rather
    ''' than by value.
    ''' </summary>
    Friend Sub DeleteUSPSPublication(ID As String)
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecordByID(ID)
        SetCustomerMailingInfoToServer(info, ACTION_DELETE, True)
    End Sub
    ''' <summary>
    ''' Builds the record for this customer and posts it. A customer without a server ID
    ''' (wlcustomerid 0) posts nothing and reports nothing, so values added before the customer is
    ''' saved exist only in memory. All three strings are trimmed first.
    ''' </summary>
    Private Sub AddCustomerMailingInfo(action As String, type As String, val As String, pubtitle As String, issuefrequency As String, sync As Boolean)
        'Prepare save information
        If jsonCustomer.wlcustomerid = 0 Then Return
        Dim info As JSONCustomerMailingInfo = New JSONCustomerMailingInfo With {.type = type, .value = Trim(val), .pubtitle = Trim(pubtitle), .issuefrequency = Trim(issuefrequency), .wlcustomerid = jsonCustomer.wlcustomerid}
        SetCustomerMailingInfoToServer(info, action, sync)
    End Sub
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Order matters: jsonCustomer must exist before anything reads wlcustomerid. ClearValues
    ''' deselects everything, then assigning a new blank mailer ID and permit adds one unfilled
    ''' entry to each list and selects it, so both getters start at index 0 and nothing is posted.
    ''' </summary>
    Public Sub New()
        jsonCustomer = New JSONCustomer
        ClearValues()
        USMailerID = New USMailerIDInfo()
        USPermit = New USPermitInfo()
    End Sub
    ''' <summary>
    ''' Text that parses as an integer is an ID: above 0 loads that ID, and 0 or below loads the
    ''' default. Any other text is a customer name, so "42" loads ID 42 while "Shop 42" searches by
    ''' name. An unknown ID leaves the blank state set by New().
    ''' </summary>
    Public Sub New(customerInfo As String)
        Me.New()
        Dim custid As Integer
        If Integer.TryParse(customerInfo, custid) Then
            If custid > 0 Then
                SetCustomerById(custid)
            Else
                SetDefault()
            End If
        Else
            SetCustomerByCustomerName(customerInfo)
        End If
    End Sub
    ''' <summary>
    ''' Same rule for an integer ID: above 0 loads it, anything else loads the default software
    ''' owner.
    ''' </summary>
    Public Sub New(customerWlID As Integer)
        Me.New()
        If customerWlID > 0 Then
            SetCustomerById(customerWlID)
        Else
            SetDefault()
        End If
    End Sub
    ''' <summary>
    ''' Works on the current reader row. jsonCustomer is filled first because every mailing-info
    ''' query below filters on its wlcustomerid. The three US lists are rebuilt from the cache and
    ''' their indexes set directly, so no setter posts anything. The mailer and permit lists get one
    ''' blank entry when empty, so index 0 is valid; an empty PAF list keeps its previous index,
    ''' which the USPAFID getter handles.
    ''' </summary>
    Private Sub SetMemberVariables(ByRef envDB As DBOLE, ByRef envRS As OleDbDataReader)
        'Copies record from .MDB to member variables
        SetJSONCustomer(envRS, jsonCustomer)
        WLCustomerID = jsonCustomer.wlcustomerid.ToString
        CustomerName = jsonCustomer.customername
        ContactName = jsonCustomer.contactname
        Address = jsonCustomer.address
        City = jsonCustomer.city
        ProvState = jsonCustomer.prov
        PCZip = jsonCustomer.pc
        Country = jsonCustomer.country
        Telephone = jsonCustomer.telephonenum
        TOUSID = jsonCustomer.tousid
        CpcExpireDate = jsonCustomer.cpcexpiredate
        Email = jsonCustomer.email
        Officeofdeposit = jsonCustomer.officeofdeposit
        Officepc = jsonCustomer.officepc
        Officesitenumber = jsonCustomer.officesitenumber
        TaxRate = jsonCustomer.taxrate
        ' CPCNumber and ContractCPCNumber come from mailing-info rows, not from wlcustomer
        ' columns.
        CPCNumber = GetCPCNumber(envDB)
        ContractCPCNumber = GetCPCPublicationNumber(envDB)
        _USMailerIDs = New List(Of USMailerIDInfo)
        _USMailerIDs.AddRange(GetUSPSMailerID(envDB))
        If USMailerIDs.Count = 0 Then _USMailerIDs.Add(New USMailerIDInfo())
        indexUSMailerID = 0

        _USPermits = New List(Of USPermitInfo)
        _USPermits.AddRange(GetUSPSPermit(envDB))
        If USPermits.Count = 0 Then _USPermits.Add(New USPermitInfo())
        indexUSPermit = 0

        _USPAFIDs = New List(Of String)
        _USPAFIDs.AddRange(GetUSPSPAFIDList(envDB))
        If USPAFIDs.Count > 0 Then indexUSPAFID = 0

    End Sub
    ''' <summary>
    ''' Posts the whole jsonCustomer with action D. Only a reply without an errormessage triggers a
    ''' resync; an error reply is not reported.
    ''' </summary>
    Friend Sub DeleteCustomerOnServer()
        Dim result_post As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim json_post As String = objSerializer.Serialize(jsonCustomer)
        Dim post_data = New With {.user = GetUserV5(), .password = GetPasswordV5(), .action = "D", .customerrecord = json_post}
        Dim data As Byte() = Encoding.UTF8.GetBytes(objSerializer.Serialize(post_data))
        result_post = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, data, "application/json", "POST")
        Dim rp As JSONSettingResult = objSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(rp.errormessage) Then
            SynchronizeEnvset()
        End If
    End Sub

    ''' <summary>
    ''' Opens the job database read-only and loads from it. Any failure is swallowed, and fields
    ''' read before the failure keep their new values.
    ''' </summary>
    Public Sub LoadCASaveInfoFromJob(dbSource As String)
        Try
            Using db As New DBOLE(dbSource, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                LoadCASaveInfoFromJob(db)
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads nine keys from the job's Save table; a missing key gives an empty string. Country,
    ''' Email, ContactName and the US values are not touched.
    ''' </summary>
    Public Sub LoadCASaveInfoFromJob(ByRef db As DBOLE)
        CustomerName = InternalLoadString(db, "CustomerName")
        CPCNumber = InternalLoadString(db, "CustomerNumber")
        ContractCPCNumber = InternalLoadString(db, "ContractNumber")
        Address = InternalLoadString(db, Le("Address"))
        City = InternalLoadString(db, "City")
        ProvState = InternalLoadString(db, "prov")
        PCZip = InternalLoadString(db, "pc")
        Telephone = InternalLoadString(db, "telephone")
        TOUSID = InternalLoadString(db, "tousid")
    End Sub
    ''' <summary>
    ''' The US values go through the property setters, so for a customer with a server ID a new
    ''' complete mailer ID or permit, or a new non-blank PAF ID, is posted to the server and
    ''' triggers a resync. custMailerID and custPermitNumber must be dash-joined, such as
    ''' 123456-Z1A2B3, or they load as blank.
    ''' </summary>
    Public Sub LoadValuesFromStrings(custName As String, custNumber As String, custCnumber As String, custAdd As String, custCity As String, custProvState As String, custPCZip As String, custCountry As String, custMailerID As String, custPermitNumber As String, custPAFID As String, custTOUSID As String, custTelephone As String)

        CustomerName = custName
        CPCNumber = custNumber
        ContractCPCNumber = custCnumber
        Address = custAdd
        City = custCity
        ProvState = custProvState
        PCZip = custPCZip
        Country = custCountry
        USMailerID = New USMailerIDInfo(custMailerID)
        USPermit = New USPermitInfo(custPermitNumber)
        USPAFID = custPAFID
        TOUSID = custTOUSID
        Telephone = custTelephone
    End Sub
    ''' <summary>
    ''' Resets to a blank, unselected state with fresh empty US lists. Email, Country, the office
    ''' fields, TaxRate, WLCustomerID and jsonCustomer are left as they are. Assigning Nothing and
    ''' an empty string through the setters only moves the indexes to -1, so nothing is posted.
    ''' </summary>
    Public Sub ClearValues()
        CustomerName = String.Empty
        ContactName = String.Empty
        CPCNumber = String.Empty
        ContractCPCNumber = String.Empty
        Address = String.Empty
        City = String.Empty
        ProvState = String.Empty
        PCZip = String.Empty
        Telephone = String.Empty
        TOUSID = String.Empty
        _USMailerIDs = New List(Of USMailerIDInfo)
        USMailerID = Nothing
        _USPermits = New List(Of USPermitInfo)
        USPermit = Nothing
        _USPAFIDs = New List(Of String)
        USPAFID = String.Empty
    End Sub
    ''' <summary>
    ''' Reads one value from the job's Save table by key, with the key passed through SQLDoubleQuote
    ''' inside a double-quoted literal. Returns the first row's Value, or an empty string when the
    ''' key is absent.
    ''' </summary>
    Public Function InternalLoadString(ByRef db As DBOLE, ByRef pIdx As String) As String
        Dim returnString As String = ""
        Dim command As OleDbCommand = New OleDbCommand()
        command.Connection = db.connection
        command.CommandText = "select Value from Save where Idx=""" & SQLDoubleQuote(pIdx) & """"
        Using envRS As OleDbDataReader = command.ExecuteReader
            If envRS.Read() Then
                returnString = FVS(envRS, "Value")
            End If
        End Using
        Return returnString
    End Function
    ''' <summary>
    ''' Deep copy by serializing to memory and reading it back, so the copy shares no lists with the
    ''' original; Seek rewinds the stream, since Deserialize reads from the current position.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim memory As New MemoryStream()
        Dim formatter As New BinaryFormatter()
        formatter.Serialize(memory, Me)
        memory.Seek(0, SeekOrigin.Begin)
        Return formatter.Deserialize(memory)
    End Function

    ''' <summary>
    ''' Checks the ten name, number and address fields only. ContactName, Email and the US lists do
    ''' not count, so a customer with only an email is still empty.
    ''' </summary>
    Friend Function IsEmpty() As Boolean
        If String.IsNullOrEmpty(CustomerName) AndAlso
            String.IsNullOrEmpty(CPCNumber) AndAlso
            String.IsNullOrEmpty(ContractCPCNumber) AndAlso
            String.IsNullOrEmpty(Address) AndAlso
            String.IsNullOrEmpty(City) AndAlso
            String.IsNullOrEmpty(ProvState) AndAlso
            String.IsNullOrEmpty(PCZip) AndAlso
            String.IsNullOrEmpty(Country) AndAlso
            String.IsNullOrEmpty(TOUSID) AndAlso
            String.IsNullOrEmpty(Telephone) Then
            Return True
        End If
        Return False
    End Function
#End Region
#Region "Get customer list"

    ''' <summary>
    ''' Every cached customer of either type, in name order.
    ''' </summary>
    Public Shared Function GetAllCustomer() As JSONCustomer()
        Return GetCustomersList(True, True)
    End Function
    ''' <summary>
    ''' Only the type C records, the customers' customers, in name order.
    ''' </summary>
    Public Shared Function GetAllCustomerOfCustomer() As JSONCustomer()
        Return GetCustomersList(False, True)
    End Function
    ''' <summary>
    ''' First software-owner record in name order, or Nothing when there is none or the settings
    ''' file is missing.
    ''' </summary>
    Public Shared Function GetDefault() As JSONCustomer
        Dim jsc() As JSONCustomer = GetCustomersList(True, False)
        If jsc.Length = 0 Then
            Return Nothing
        End If
        Return jsc(0)
    End Function
    ''' <summary>
    ''' Returns an empty array when the settings file is missing, when both flags are False or when
    ''' the query fails.
    ''' </summary>
    Private Shared Function GetCustomersList(softwareOwner As Boolean, customerOfCustomer As Boolean) As JSONCustomer()
        Dim sql As String
        Dim list As New List(Of JSONCustomer)
        Dim envDB As DBOLE = Nothing
        If (Not File.Exists(GetSettingsFile)) Then
            Return {}
        Else
            If softwareOwner And customerOfCustomer Then
                sql = "SELECT * FROM wlcustomer ORDER BY customername"
            ElseIf softwareOwner Then
                sql = "SELECT * FROM wlcustomer WHERE type='" & CUSTOMER_TYPE_DEFAULT & "' ORDER BY customername"
            ElseIf customerOfCustomer Then
                sql = "SELECT * FROM wlcustomer WHERE type='" & CUSTOMER_TYPE_CUSTOMERS_CUSTOMER & "' ORDER BY customername"
            Else
                Return Array.Empty(Of JSONCustomer)
            End If

            Try
                ' Opens its own read-only connection and closes it in Finally even when the query
                ' throws; errors are reported, and the rows read so far are returned.
                envDB = New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Dim command As OleDbCommand = New OleDbCommand()
                command.Connection = envDB.connection
                command.CommandText = sql
                Using envRS As OleDbDataReader = command.ExecuteReader
                    Do While envRS.Read()
                        Dim c As New JSONCustomer()
                        SetJSONCustomer(envRS, c)
                        list.Add(c)
                    Loop
                End Using
            Catch ex As Exception
                Dim ok As Boolean = GenericException(ex, Le("IADD:23019"), "From getCustomerList:" & ex.Message, "iAddress™")
            Finally
                If envDB IsNot Nothing Then envDB.Close()
            End Try
        End If
        Return list.ToArray
    End Function
    ''' <summary>
    ''' Copies the columns of the current row into js by name; the names must match the wlcustomer
    ''' columns that AddCustomerToCache inserts.
    ''' </summary>
    Private Shared Sub SetJSONCustomer(envRS As OleDbDataReader, ByRef js As JSONCustomer)

        js.customername = FVS(envRS, "customername")
        js.contactname = FVS(envRS, "contactname")
        js.address = FVS(envRS, "address")
        js.city = FVS(envRS, "city")
        js.prov = FVS(envRS, "prov")
        js.pc = FVS(envRS, "pc")
        js.country = FVS(envRS, "country")
        js.officepc = FVS(envRS, "officepc")
        js.officeofdeposit = FVS(envRS, "officeofdeposit")
        js.officesitenumber = FVS(envRS, "officesitenumber")
        js.telephonenum = FVS(envRS, "telephonenum")

        js.email = FVS(envRS, "email")
        js.type = FVS(envRS, "type")
        js.tousid = FVS(envRS, "tousid")
        js.cpcexpiredate = FVS(envRS, "cpcexpiredate")
        js.updatedate = FVS(envRS, "updatedate")
        js.taxrate = FVD(envRS, "taxrate")
        js.wlcustomerid = FVI(envRS, "wlcustomerid")
        js.xcustomerid = FVI(envRS, "xcustomerid")
    End Sub
#End Region
#Region "Set customers"
    Private Sub SetDefault()
        jsonCustomer = New JSONCustomer
        SetCustomerByQuery("SELECT * FROM wlcustomer where Type='I'")
    End Sub
    ''' <summary>
    ''' jsonCustomer is reset first, so when no row matches its wlcustomerid stays 0 while the other
    ''' properties keep their earlier values.
    ''' </summary>
    Friend Sub SetCustomerById(customerID As Integer)
        jsonCustomer = New JSONCustomer
        SetCustomerByQuery("SELECT * FROM wlcustomer where wlcustomerid=" & customerID.ToString)
    End Sub
    ''' <summary>
    ''' Blank names return False with nothing changed. A match needs a positive ID and a name;
    ''' otherwise everything is cleared and the requested name kept, leaving an unsaved customer for
    ''' which mailing-info posts are skipped.
    ''' </summary>
    Public Function SetCustomerByCustomerName(Name As String) As Boolean
        If String.IsNullOrWhiteSpace(Name) Then Return False
        jsonCustomer = New JSONCustomer
        SetCustomerByQuery("SELECT * FROM wlcustomer where customername='" & Name.Replace("'", "''") & "'")
        If jsonCustomer.wlcustomerid > 0 And Not String.IsNullOrWhiteSpace(jsonCustomer.customername) Then
            Return True
        End If
        ClearValues()
        CustomerName = Name
        Return False
    End Function
    ''' <summary>
    ''' Only the first row is used. Errors are reported through GenericException and not rethrown,
    ''' so callers see a failure only as unchanged fields.
    ''' </summary>
    Private Sub SetCustomerByQuery(sql As String)
        Try
            Using envDB As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using command As OleDbCommand = New OleDbCommand(sql, envDB.connection)
                    Using envRS As OleDbDataReader = command.ExecuteReader
                        If envRS.Read() Then
                            SetMemberVariables(envDB, envRS)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Dim ok As Boolean = GenericException(ex, Le("IADD:2320"), ex.Message, "iAddress™")
        End Try
    End Sub
#End Region
#Region "Update Customer"
    ''' <summary>
    ''' Sends jsonCustomer as it stands, not the editable properties, so edits must already be
    ''' copied into jsonCustomer. Returns the server's error text, or an empty string on success,
    ''' after which the cache has been resynced and this object reloaded by name.
    ''' </summary>
    Public Function UpdateCustomer() As String
        Return UpdateCustomerInternal()
    End Function
    Private Function UpdateCustomerInternal() As String
        Dim err As String = AddCustomerToServer(jsonCustomer)
        If String.IsNullOrWhiteSpace(err) Then
            SetCustomerByCustomerName(jsonCustomer.customername)
        End If
        Return err
    End Function
    ''' <summary>
    ''' Posts action U, and on success SynchronizeEnvset rebuilds the cache before the caller
    ''' reloads. A reply that does not deserialize throws to the caller.
    ''' </summary>
    Private Function AddCustomerToServer(ByRef jsconCust As JSONCustomer) As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim json_post As String = objSerializer.Serialize(jsconCust)
        Dim post_data = New With {.user = GetUserV5(), .password = GetPasswordV5(), .action = "U", .customerrecord = json_post}
        Dim data As Byte() = Encoding.UTF8.GetBytes(objSerializer.Serialize(post_data))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, data, "application/json", "POST")
        Dim rp As JSONSettingResult = objSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(rp.errormessage) Then
            SynchronizeEnvset()
        Else
            Return rp.errormessage
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' A missing record returns Record not found without posting. The check passes A, D and U only
    ''' and appends M, so D becomes DM; any other code returns an error text. With sync False the
    ''' resync is left to the caller.
    ''' </summary>
    Private Function SetCustomerMailingInfoToServer(ByRef info As JSONCustomerMailingInfo, inAction As String, sync As Boolean) As String
        If info Is Nothing Then Return "Record not found"
        If Not (ACTION_ADD <> inAction AndAlso ACTION_DELETE <> inAction) OrElse ACTION_UPDATE = inAction Then
            inAction &= "M"
        Else
            Return Lt("Invalid call to setCustomeMailingInfoToServer")
        End If

        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim json_post As String = objSerializer.Serialize(info)
        Dim post_data = New With {.user = GetUserV5(), .password = GetPasswordV5(), .action = inAction, .customermailinginfo = json_post}
        Dim data As Byte() = Encoding.UTF8.GetBytes(objSerializer.Serialize(post_data))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, data, "application/json", "POST")
        Dim rp As JSONSettingResult = objSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(rp.errormessage) Then
            If sync Then SynchronizeEnvset()
        Else
            Return rp.errormessage
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' Replaces the local wlcustomer table with the server's list: every row is deleted, then each
    ''' record is inserted with its expiry rewritten by AddCustomerToCache. A missing table returns
    ''' a message, and ArgumentException from a reply that is not a customer array becomes an error
    ''' text. Other errors propagate; success gives an empty string.
    ''' </summary>
    Private Function UpdateCustomerCacheCheckExpiry(result_post As String) As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Try
            Dim customers() As JSONCustomer = objSerializer.Deserialize(Of JSONCustomer())(result_post)
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                If db.DoesTableExist("wlcustomer") = False Then
                    Return Lt("Customer data synchronize failed.") & Environment.NewLine & Lt("Table does not exist.")
                End If

                Using cmdRemove As New OleDbCommand()
                    cmdRemove.Connection = db.connection
                    cmdRemove.CommandText = "Delete From wlcustomer"
                    cmdRemove.ExecuteNonQuery()
                End Using

                For Each c As JSONCustomer In customers
                    AddCustomerToCache(db, c)
                Next
            End Using
            Return String.Empty
        Catch ex As System.ArgumentException
            Return Lt("Customer data synchronize failed.") & Environment.NewLine & ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' Builds one message line per customer whose Terms of Use ID needs attention, skipping a blank
    ''' ID and the two fixed IDs below. cpcexpiredate must be in yyyy-MM-dd form, otherwise
    ''' ParseExact throws.
    ''' </summary>
    Private Function CheckTOUSIDExpiry(result_post As String) As String
        Dim retval As String = ""
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim customers() As JSONCustomer = objSerializer.Deserialize(Of JSONCustomer())(result_post)
        For Each c As JSONCustomer In customers

            If "" = c.tousid Then Continue For
            If "EU000000000" = c.tousid Then Continue For
            If "SP000000000" = c.tousid Then Continue For

            ' A blank expiry is reported as invalid, and an expiry more than 7 days ahead gives no
            ' message. An expiry from today up to 7 days ahead gets the "expire soon" text, so 3
            ' days ahead is "soon" and 5 days ago is "expired".
            If "" = c.cpcexpiredate Then
                retval &= c.customername & " " & Lt("has an invalid Terms of Use ID") & " (" & c.tousid & ") " & Lt("from Canada Post.") & vbCrLf

            ElseIf Date.ParseExact(c.cpcexpiredate, "yyyy-MM-dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) > DateAdd(DateInterval.Day, 7, Date.Today) Then
                Continue For

            ElseIf Date.ParseExact(c.cpcexpiredate, "yyyy-MM-dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) >= Date.Today Then
                retval &= c.customername & " " & Lt("has a Terms of Use ID from Canada Post that is going to expire soon") & " (" & c.cpcexpiredate & "). " & vbCrLf

            Else
                retval &= c.customername & " " & Lt("has an expired Terms of Use ID") & " (" & c.tousid & ") " & Lt("from Canada Post.") & vbCrLf
            End If

        Next
        Return retval
    End Function

    Public Shared Function LoadCustomerFromServer(wlLoginID As String) As JSONCustomer
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim post_data = New With {.user = GetUserV5(), .password = GetPasswordV5(), .scode = GetSoftwareCodeString(), .action = "WLC", .wlid = wlLoginID}
        Dim data As Byte() = Encoding.UTF8.GetBytes(objSerializer.Serialize(post_data))
        Dim result_post As String
        Try
            result_post = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, data, "application/json", "POST")
            If result_post.Contains("errormessage") Then
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try

        Dim customers() As JSONCustomer = objSerializer.Deserialize(Of JSONCustomer())(result_post)
        For Each Cust As JSONCustomer In customers
            If Cust.type = CUSTOMER_TYPE_DEFAULT Then
                Return Cust
            End If
        Next
        Return Nothing
    End Function
#Region "Update sasWL info"
    ''' <summary>
    ''' Rebuilds the local cache in a fixed order: customers, an optional expiry check, mailing
    ''' info, seed groups, seed records, then PAF IDs. Only the first request is guarded: if it
    ''' fails or returns an error nothing changes, while later failures throw to the caller. A fresh
    ''' Customer runs the private cache steps, which use no state of this object.
    ''' </summary>
    Public Sub SynchronizeEnvset()

        Dim cust As New Customer
        'Update the customers
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim post_data As Object = New With {.user = GetUserV5(), .password = GetPasswordV5(), .scode = GetSoftwareCodeString(), .action = "C"}
        Dim data As Byte() = Encoding.UTF8.GetBytes(objSerializer.Serialize(post_data))
        Dim result_post As String
        Try
            result_post = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, data, "application/json", "POST")
            If result_post.Contains("errormessage") Then
                Return
            End If
        Catch ex As Exception
            Return
        End Try

        Dim info As String = cust.UpdateCustomerCacheCheckExpiry(result_post)
        If Not String.IsNullOrWhiteSpace(info) Then
            iAddressMessage(Nothing, modGenericError.MessageType.Informational, info, Lt("Synchronize"))
        End If
        ' The expiry check runs only when enabled and the last check time is missing or more than
        ' 8 hours old by DateDiff, so a last check at 08:00 and a time of 17:00 gives 9. The check
        ' time is saved even when no message is shown.
        If GetAutoCheckTOUSID() = "1" Then
            If String.IsNullOrWhiteSpace(GetLastTOUSCheck()) OrElse
                DateDiff(DateInterval.Hour, GetAnyDate(GetLastTOUSCheck), Date.Now) > 8 _
                Then
                info = cust.CheckTOUSIDExpiry(result_post)
                If Not String.IsNullOrWhiteSpace(info) Then
                    iAddressMessage(Nothing, modGenericError.MessageType.Expired, info, Lt("Expired"))
                End If
                SaveLastTOUSCheck(Now.ToString("yyyy-MM-dd HH:mm:ss"))
            End If
        End If

        ' Mailing info, seed groups and seed records each replace their whole table. The seed
        ' requests identify the installation with GetSerial instead of a user and password.
        data = Encoding.UTF8.GetBytes(objSerializer.Serialize(New With {.user = GetUserV5(), .password = GetPasswordV5(), .scode = GetSoftwareCodeString(), .action = "CM"}))
        result_post = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, data, "application/json", "POST")
        info = cust.UpdateCustomerMailingInformationCache(result_post)
        If Not String.IsNullOrWhiteSpace(info) Then
            iAddressMessage(Nothing, modGenericError.MessageType.Informational, info, Lt("Synchronize"))
        End If

        data = Encoding.UTF8.GetBytes(objSerializer.Serialize(New With {.user = GetSerial(), .action = "GL"}))
        result_post = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, data, "application/json", "POST")
        info = cust.UpdateSeedGroupCache(result_post)
        If Not String.IsNullOrWhiteSpace(info) Then
            iAddressMessage(Nothing, modGenericError.MessageType.Informational, info, Lt("Synchronize"))
        End If


        data = Encoding.UTF8.GetBytes(objSerializer.Serialize(New With {.user = GetSerial(), .action = "SL"}))
        result_post = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, data, "application/json", "POST")
        info = cust.UpdateSeedRecordCache(result_post)
        If Not String.IsNullOrWhiteSpace(info) Then
            iAddressMessage(Nothing, modGenericError.MessageType.Informational, info, Lt("Synchronize"))
        End If

        info = cust.UpdateAllCustomersPAFIds()
        If Not String.IsNullOrWhiteSpace(info) Then
            iAddressMessage(Nothing, modGenericError.MessageType.Informational, info, Lt("Synchronize"))
        End If

    End Sub
    ''' <summary>
    ''' Adds PAF IDs held on the PAF server for the software owner and its customers' customers. The
    ''' first request must return non-empty text, which goes into the encrypted token for the update
    ''' request. The decrypted reply is read as fields in groups of three: customer ID, PAF ID,
    ''' expiry. A reply of any other shape is returned as the message.
    ''' </summary>
    Private Function UpdateAllCustomersPAFIds() As String
        Dim cust As Customer = New Customer(0)
        Dim result_post As String
        Dim custIDs As New HashSet(Of Integer)
        Dim pafIDs As String
        Dim resultArr() As String
        Dim currentCustId As Integer

        For Each cr As JSONCustomer In GetAllCustomerOfCustomer()
            custIDs.Add(cr.wlcustomerid)
        Next
        Using client As New WebClientEx
            pafIDs = client.Post(C.SERVER_PAF_URL, C.SERVLET_PAF_SERVERUPTEST, client.GetParameters, False)
        End Using

        If String.IsNullOrEmpty(pafIDs) Then
            Return Lt("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL
        End If

        Using postData As New WebClientEx
            postData.AddParameters({"securityToken=" & FLGSecurity.AES_Encrypt("FLAGSHIP" & pafIDs), "usercustomerid=" & cust.WLCustomerID})
            result_post = postData.Post(C.SERVER_PAF_URL, C.SERVLET_PAF_CUSTOMERPAFUPDATE, postData.GetParameters, False)
        End Using

        result_post = FLGSecurity.AES_Decrypt(result_post)
        resultArr = result_post.Split("|"c)
        ' The reply needs more than one field and a count divisible by three, so nine fields give
        ' three groups.
        If resultArr.Length > 1 AndAlso resultArr.Length Mod 3 = 0 Then
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                For idx As Integer = 0 To resultArr.Length - 1 Step 3
                    currentCustId = GetAnyInteger(resultArr(idx))
                    ' PAF IDs are left-padded to six digits, so 1234 becomes 001234; longer values
                    ' keep their last six characters.
                    Dim paf As String = Right("000000" & resultArr(idx + 1), 6)
                    Dim expiry As Date = DateTime.ParseExact(resultArr(idx + 2), "yyyy-MM-dd", Nothing)
                    ' Only the default owner and cached type C customers are updated; groups for
                    ' other IDs are ignored.
                    If currentCustId = GetAnyInteger(cust.WLCustomerID) Then
                        UpdatePAFList(db, cust, paf)
                    ElseIf custIDs.Contains(currentCustId) Then
                        UpdatePAFList(db, New Customer(currentCustId), paf)
                    End If
                Next
            End Using
            Return String.Empty
        Else
            Return result_post
        End If
        Return Lt("Unknown error in updating PAF IDs")
    End Function
    ''' <summary>
    ''' Checks the cached list for that customer and adds the PAF ID only when it is absent. The add
    ''' posts with sync, so each new PAF ID runs a full SynchronizeEnvset before the loop continues.
    ''' </summary>
    Private Sub UpdatePAFList(ByRef envDB As DBOLE, ByRef cust As Customer, pafid As String)
        Dim listPafID() As String = cust.GetUSPSPAFIDList(envDB)
        For Each pid As String In listPafID
            If pid = pafid Then
                Return
            End If
        Next
        cust.AddUSPSPAFID(pafid)
    End Sub

    ''' <summary>
    ''' Same delete-then-insert rebuild as the customer cache, for seed groups. A missing table or
    ''' an ArgumentException from the JSON gives a message; insert errors propagate.
    ''' </summary>
    Private Function UpdateSeedGroupCache(result_post As String) As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Try
            Dim groups() As JSONSeedGroup = objSerializer.Deserialize(Of JSONSeedGroup())(result_post)
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                If db.DoesTableExist("wlseedgroup") = False Then
                    Return Lt("Seed Group data synchronize failed.") & Environment.NewLine & Lt("Table does not exist.")
                End If

                Using cmdRemove As New OleDbCommand()
                    cmdRemove.Connection = db.connection
                    cmdRemove.CommandText = "Delete From wlseedgroup"
                    cmdRemove.ExecuteNonQuery()
                End Using
                For Each g As JSONSeedGroup In groups
                    AddGroupToCache(db, g)
                Next
            End Using
            Return String.Empty
        Catch ex As System.ArgumentException
            Return Lt("Seed data synchronize failed.") & Environment.NewLine & ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' Same rebuild for seed records, keyed by the installation's serial; a missing table or bad
    ''' JSON gives a message.
    ''' </summary>
    Private Function UpdateSeedRecordCache(result_post As String) As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Try
            Dim seeds() As JSONSeedRecord = objSerializer.Deserialize(Of JSONSeedRecord())(result_post)
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                If db.DoesTableExist("wlseedrecords") = False Then
                    Return Lt("Seed Record data synchronize failed.") & Environment.NewLine & Lt("Table does not exist.")
                End If

                Using cmdRemove As New OleDbCommand()
                    cmdRemove.Connection = db.connection
                    cmdRemove.CommandText = "Delete From wlseedrecords"
                    cmdRemove.ExecuteNonQuery()
                End Using
                For Each seed As JSONSeedRecord In seeds
                    AddSeedToCache(db, seed)
                Next
            End Using
            Return String.Empty
        Catch ex As System.ArgumentException
            Return Lt("Seed data synchronize failed.") & Environment.NewLine & ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' Same rebuild for the mailing-info table that every GetMailingInfo query reads.
    ''' </summary>
    Private Function UpdateCustomerMailingInformationCache(result_post As String) As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Try
            Dim info() As JSONCustomerMailingInfo = objSerializer.Deserialize(Of JSONCustomerMailingInfo())(result_post)
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                If db.DoesTableExist("wlcustomerlistmailinginfo") = False Then
                    Return Lt("Customer data synchronize failed.") & Environment.NewLine & Lt("Table does not exist.")
                End If

                Using cmdRemove As New OleDbCommand()
                    cmdRemove.Connection = db.connection
                    cmdRemove.CommandText = "Delete From wlcustomerlistmailinginfo"
                    cmdRemove.ExecuteNonQuery()
                End Using
                For Each i As JSONCustomerMailingInfo In info
                    AddCustomerMailingInfoToCache(db, i)
                Next
            End Using
            Return String.Empty
        Catch ex As System.ArgumentException
            Return Lt("Customer data synchronize failed.") & Environment.NewLine & ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' OleDb binds parameters by position, not name, so the AddWithValue order must match the
    ''' VALUES list. A failed insert for one row is skipped silently so the remaining rows still
    ''' load.
    ''' </summary>
    Private Sub AddCustomerMailingInfoToCache(ByRef db As DBOLE, info As JSONCustomerMailingInfo)
        Using cmd As New OleDbCommand
            cmd.Connection = db.connection
            cmd.CommandText = "INSERT INTO wlcustomerlistmailinginfo ([value], pubtitle, issuefrequency, type, updatedate, wlcustomerid, id) VALUES (@value, @pubtitle, @issuefrequency, @type, @updatedate, @wlcustomerid, @id)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@value", info.value)
            cmd.Parameters.AddWithValue("@pubtitle", info.pubtitle)
            cmd.Parameters.AddWithValue("@issuefrequency", info.issuefrequency)
            cmd.Parameters.AddWithValue("@type", info.type)
            cmd.Parameters.AddWithValue("@updatedate", info.updatedate)
            cmd.Parameters.AddWithValue("@wlcustomerid", info.wlcustomerid)
            cmd.Parameters.AddWithValue("@id", info.id)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Unlike the mailing-info insert, an error here propagates out of the cache rebuild. Parameter
    ''' order must match the column list, and contactname is cut to 50 characters.
    ''' </summary>
    Private Sub AddCustomerToCache(ByRef db As DBOLE, ByRef c As JSONCustomer)
        Using cmd As New OleDbCommand
            cmd.Connection = db.connection
            cmd.CommandText = "INSERT INTO wlcustomer (customername, contactname, address, city, prov, pc, country, officepc, officeofdeposit, officesitenumber, telephonenum, Email, type, tousid, updatedate, taxrate, wlcustomerid, xcustomerid, cpcexpiredate) VALUES (@customername, @contactname, @address, @city, @prov, @pc, @country, @officepc, @officeofdeposit, @officesitenumber, @telephonenum, @Email, @type, @tousid, @updatedate, @taxrate, @wlcustomerid, @xcustomerid, @cpcexpiredate)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@customername", c.customername)
            cmd.Parameters.AddWithValue("@contactname", Left(c.contactname, 50))
            cmd.Parameters.AddWithValue("@address", c.address)
            cmd.Parameters.AddWithValue("@city", c.city)
            cmd.Parameters.AddWithValue("@prov", c.prov)
            cmd.Parameters.AddWithValue("@pc", c.pc)
            cmd.Parameters.AddWithValue("@country", c.country)
            cmd.Parameters.AddWithValue("@officepc", c.officepc)
            cmd.Parameters.AddWithValue("@officeofdeposit", c.officeofdeposit)
            cmd.Parameters.AddWithValue("@officesitenumber", c.officesitenumber)
            cmd.Parameters.AddWithValue("@telephonenum", c.telephonenum)
            cmd.Parameters.AddWithValue("@Email", c.email)
            cmd.Parameters.AddWithValue("@type", c.type)
            cmd.Parameters.AddWithValue("@tousid", c.tousid)
            cmd.Parameters.AddWithValue("@updatedate", c.updatedate)
            cmd.Parameters.AddWithValue("@taxrate", c.taxrate)
            cmd.Parameters.AddWithValue("@wlcustomerid", c.wlcustomerid)
            cmd.Parameters.AddWithValue("@xcustomerid", c.xcustomerid)
            ' The expiry column keeps the date only while it is today or later: a blank date is
            ' stored as Invalid, and yesterday's date becomes Expired.
            If "" = c.cpcexpiredate Then
                cmd.Parameters.AddWithValue("@cpcexpiredate", "Invalid")
            ElseIf Date.ParseExact(c.cpcexpiredate, "yyyy-MM-dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) >= Date.Today Then
                cmd.Parameters.AddWithValue("@cpcexpiredate", c.cpcexpiredate)
            Else
                cmd.Parameters.AddWithValue("@cpcexpiredate", "Expired")
            End If
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts one seed group; the three parameters bind by position in column order.
    ''' </summary>
    Private Sub AddGroupToCache(ByRef db As DBOLE, ByRef g As JSONSeedGroup)
        Using cmd As New OleDbCommand
            cmd.Connection = db.connection
            cmd.CommandText = "INSERT INTO wlseedgroup (seedGroupID,groupName,CustomerSerial) VALUES (@seedGroupID,@groupName,@CustomerSerial)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@seedGroupID", g.seedgroupid)
            cmd.Parameters.AddWithValue("@groupName", g.groupname)
            cmd.Parameters.AddWithValue("@CustomerSerial", g.customerserial)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddSeedToCache(ByRef db As DBOLE, ByRef s As JSONSeedRecord)
        Using cmd As New OleDbCommand
            cmd.Connection = db.connection
            cmd.CommandText = "INSERT INTO wlseedrecords (id,firstName,lastName,companyName,address1,address2,city,province,postalZip,name1,name2,name3,CustomerSerial,groupId) VALUES  (@id,@firstName,@lastName,@companyName,@address1,@address2,@city,@province,@postalZip,@name1,@name2,@name3,@CustomerSerial,@groupId)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", s.id)
            cmd.Parameters.AddWithValue("@firstName", s.firstname)
            cmd.Parameters.AddWithValue("@lastName", s.lastname)
            cmd.Parameters.AddWithValue("@companyName", s.companyname)
            cmd.Parameters.AddWithValue("@address1", s.address1)
            cmd.Parameters.AddWithValue("@address2", s.address2)
            cmd.Parameters.AddWithValue("@city", s.city)
            cmd.Parameters.AddWithValue("@province", s.province)
            cmd.Parameters.AddWithValue("@postalZip", s.postalzip)
            cmd.Parameters.AddWithValue("@name1", s.name1)
            cmd.Parameters.AddWithValue("@name2", s.name2)
            cmd.Parameters.AddWithValue("@name3", s.name3)
            cmd.Parameters.AddWithValue("@CustomerSerial", s.customerserial)
            ' groupid arrives as text and is converted with GetAnyNumber before binding.
            cmd.Parameters.AddWithValue("@groupId", GetAnyNumber(s.groupid))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

#End Region
#End Region
#Region "SeedGroup"
    ''' <summary>
    ''' Posts action AG for the group under this installation's serial; the server error text that
    ''' ChangeSeedGroupToServer returns is discarded here.
    ''' </summary>
    Public Sub UpdateSeedGroup(ByRef groupid As Integer, ByRef groupname As String)
        Dim jsonSeedGroup As JSONSeedGroup = New JSONSeedGroup With {.seedgroupid = groupid.ToString, .groupname = groupname, .customerserial = GetSerial()}
        ChangeSeedGroupToServer(jsonSeedGroup, "AG") ' = Add/Update Seed Group
    End Sub
    Public Sub DeleteSeedGroup(ByRef groupid As Integer, ByRef groupname As String)
        Dim jsonSeedGroup As JSONSeedGroup = New JSONSeedGroup With {.seedgroupid = groupid.ToString, .groupname = groupname, .customerserial = GetSerial()}
        ChangeSeedGroupToServer(jsonSeedGroup, "DG") ' = Delete Seed Group
    End Sub
    ''' <summary>
    ''' On success the whole cache is resynced, customers included; otherwise the server's error
    ''' text is returned.
    ''' </summary>
    Private Function ChangeSeedGroupToServer(ByRef jsonSeedGroup As JSONSeedGroup, inAction As String) As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim json_post As String = objSerializer.Serialize(jsonSeedGroup)
        Dim post_data = New With {.user = GetSerial(), .action = inAction, .seedgrouprecord = json_post}
        Dim data As Byte() = Encoding.UTF8.GetBytes(objSerializer.Serialize(post_data))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, data, "application/json", "POST")
        Dim rp As JSONSettingResult = objSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(rp.errormessage) Then
            SynchronizeEnvset()
        Else
            Return rp.errormessage
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' ChangeSeedGroupRelationship takes the group before the seed, the reverse of this method's
    ''' parameters.
    ''' </summary>
    Public Sub AddToSeedGroup(ByRef seedid As String, ByRef groupid As String)
        ChangeSeedGroupRelationship("ASG", groupid, seedid) ' = Add Seed to Seed Group
    End Sub
    Public Sub RemoveSeedFromGroup(ByRef seedid As String, ByRef groupid As String)
        ChangeSeedGroupRelationship("RSG", groupid, seedid) ' = Remove Seed from Seed Group
    End Sub
    ''' <summary>
    ''' Posts the group and seed IDs with the given action and resyncs everything on success; the
    ''' error text is returned but dropped by both public callers.
    ''' </summary>
    Private Function ChangeSeedGroupRelationship(ByRef inAction As String, ByRef inGroupID As String, ByRef inSeedID As String) As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim post_data = New With {.user = GetSerial(), .action = inAction, .groupid = inGroupID, .seedid = inSeedID}
        Dim data As Byte() = Encoding.UTF8.GetBytes(objSerializer.Serialize(post_data))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, data, "application/json", "POST")
        Dim rp As JSONSettingResult = objSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(rp.errormessage) Then
            SynchronizeEnvset()
        Else
            Return rp.errormessage
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' The full record is sent with action AS; the server keys the seed on id, and groupid is sent
    ''' as given.
    ''' </summary>
    Public Sub UpdateSeedRecord(ByRef seedid As Integer, ByRef firstname As String, ByRef lastname As String, ByRef companyname As String, ByRef address1 As String, ByRef address2 As String, ByRef city As String, ByRef province As String, ByRef postalzip As String, ByRef name1 As String, ByRef name2 As String, ByRef name3 As String, ByRef customerserial As String, ByRef groupid As String)
        Dim jsonSeedRecord As JSONSeedRecord = New JSONSeedRecord With {.id = seedid.ToString, .firstname = firstname, .lastname = lastname, .companyname = companyname, .address1 = address1, .address2 = address2, .city = city, .province = province, .postalzip = postalzip, .name1 = name1, .name2 = name2, .name3 = name3, .customerserial = customerserial, .groupid = groupid}
        ChangeSeedRecordToServer(jsonSeedRecord, "AS") ' = Add/Update Seed
    End Sub
    Private Function ChangeSeedRecordToServer(ByRef jsonSeedRecord As JSONSeedRecord, inAction As String) As String
        Dim objSerializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim json_post As String = objSerializer.Serialize(jsonSeedRecord)
        Dim post_data = New With {.user = GetSerial(), .action = inAction, .seedrecord = json_post}
        Dim data As Byte() = Encoding.UTF8.GetBytes(objSerializer.Serialize(post_data))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, data, "application/json", "POST")
        Dim rp As JSONSettingResult = objSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(rp.errormessage) Then
            SynchronizeEnvset()
        Else
            Return rp.errormessage
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' Deletion sends the full record with action DS, not just the id.
    ''' </summary>
    Public Sub DeleteSeedRecord(ByRef seedid As Integer, ByRef firstname As String, ByRef lastname As String, ByRef companyname As String, ByRef address1 As String, ByRef address2 As String, ByRef city As String, ByRef province As String, ByRef postalzip As String, ByRef name1 As String, ByRef name2 As String, ByRef name3 As String, ByRef customerserial As String, ByRef groupid As String)
        Dim jsonSeedRecord As JSONSeedRecord = New JSONSeedRecord With {.id = seedid.ToString, .firstname = firstname, .lastname = lastname, .companyname = companyname, .address1 = address1, .address2 = address2, .city = city, .province = province, .postalzip = postalzip, .name1 = name1, .name2 = name2, .name3 = name3, .customerserial = customerserial, .groupid = groupid}
        ChangeSeedRecordToServer(jsonSeedRecord, "DS") ' = Delete Seed
    End Sub
#End Region

#Region "CPC Number"
    ''' <summary>
    ''' Single CPC values are mailing-info rows of their own type for this customer; only the first
    ''' matching row is returned.
    ''' </summary>
    Friend Function GetCPCNumber(ByRef envDB As DBOLE) As String
        Return GetMailingInfoSingleValue(envDB, "A")
    End Function
    Friend Function GetCPCPublicationNumber(ByRef envDB As DBOLE) As String
        Return GetMailingInfoSingleValue(envDB, "p")
    End Function
    Friend Sub SetCPCNumber(val As String)
        SetCPCNummberInternal(val, True)
    End Sub
    Friend Sub SetCPCNumberBatch(val As String)
        SetCPCNummberInternal(val, False)
    End Sub
    ''' <summary>
    ''' Blank input is stored as an empty string. An existing cached row (id above 0) is updated;
    ''' otherwise a new row for this customer is added, so the first number set for a customer goes
    ''' out as AM and later ones as UM.
    ''' </summary>
    Private Sub SetCPCNummberInternal(val As String, sync As Boolean)
        If String.IsNullOrWhiteSpace(val) Then val = String.Empty
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecordSingleValue("A")
        If info Is Nothing Then info = New JSONCustomerMailingInfo() With {.wlcustomerid = jsonCustomer.wlcustomerid, .type = "A"}
        info.value = val
        If info.id > 0 Then
            SetCustomerMailingInfoToServer(info, ACTION_UPDATE, sync)
        Else
            SetCustomerMailingInfoToServer(info, ACTION_ADD, sync)
        End If
    End Sub
    Friend Sub SetCPPublicationNumber(val As String)
        SetCPPublicationNumberInternal(val, True)
    End Sub
    Friend Sub SetCPPublicationNumberBatch(val As String)
        SetCPPublicationNumberInternal(val, False)
    End Sub
    ''' <summary>
    ''' Same update-or-add rule for the publication number, stored under type P.
    ''' </summary>
    Private Sub SetCPPublicationNumberInternal(val As String, sync As Boolean)
        If String.IsNullOrWhiteSpace(val) Then val = String.Empty
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecordSingleValue("P")
        If info Is Nothing Then info = New JSONCustomerMailingInfo() With {.wlcustomerid = jsonCustomer.wlcustomerid, .type = "P"}
        info.value = val
        If info.id > 0 Then
            SetCustomerMailingInfoToServer(info, ACTION_UPDATE, sync)
        Else
            SetCustomerMailingInfoToServer(info, ACTION_ADD, sync)
        End If
    End Sub
#End Region
#Region "USPSData"
    ''' <summary>
    ''' Selects the permit whose PermitNumber-PermitZip text matches. When none matches, a blank
    ''' permit is selected, and the setter adds it to the list if no blank one exists, so the
    ''' returned permit is always a list member.
    ''' </summary>
    Friend Function SelectPermit(ByVal permitString As String) As USPermitInfo
        For idx As Integer = 0 To USPermits.Count - 1
            If USPermits(idx).ToString = permitString Then
                indexUSPermit = idx
                USPermit = USPermits(idx)
                Return USPermits(idx)
            End If
        Next
        indexUSPermit = -1
        USPermit = New USPermitInfo
        Return USPermit
    End Function

#Region "Get Customer's List"
    ''' <summary>
    ''' Turns each cached dash-joined permit text into a USPermitInfo; with no rows the array gets
    ''' upper bound -1, which makes it empty.
    ''' </summary>
    Friend Function GetUSPSPermit(ByRef envDB As DBOLE) As USPermitInfo()
        Dim list() As String = GetMailingInfoList(envDB, USTYPE_PERMITNUMBER)
        Dim ret(list.Length - 1) As USPermitInfo
        For idx As Integer = 0 To list.Length - 1
            ret(idx) = New USPermitInfo(list(idx))
        Next
        Return ret
    End Function
    ''' <summary>
    ''' PAF IDs are returned as stored, without parsing.
    ''' </summary>
    Friend Function GetUSPSPAFIDList(ByRef envDB As DBOLE) As String()
        Return GetMailingInfoList(envDB, USTYPE_PAFID)
    End Function
    Friend Function GetUSPSMailerID(ByRef envDB As DBOLE) As USMailerIDInfo()
        Dim list() As String = GetMailingInfoList(envDB, USTYPE_MAILERID)
        Dim ret(list.Length - 1) As USMailerIDInfo
        For idx As Integer = 0 To list.Length - 1
            ret(idx) = New USMailerIDInfo(list(idx))
        Next
        Return ret
    End Function
    Friend Function GetUSPSPublication(ByRef envDB As DBOLE) As String()
        Return GetMailingInfoList(envDB, USTYPE_PUBNUMBER)
    End Function
#End Region
#End Region
#Region "Get Customer's Mailing Information"
    ''' <summary>
    ''' Filters on jsonCustomer.wlcustomerid, so it must be loaded first. Returns the first row's
    ''' value, or an empty string when there is none or the query fails.
    ''' </summary>
    Private Function GetMailingInfoSingleValue(ByRef envDB As DBOLE, type As String) As String
        'Customers Only. Return the value of the given type if set, otherwise ""
        Try
            Dim sql As String = "Select [value] from wlcustomerlistmailinginfo WHERE TYPE='" & type & "' and wlcustomerid=" & jsonCustomer.wlcustomerid

            Using command As OleDbCommand = New OleDbCommand()
                command.Connection = envDB.connection

                command.CommandText = sql
                Using envRS As OleDbDataReader = command.ExecuteReader
                    If envRS.Read() Then
                        Return FVS(envRS, "value")
                    End If
                End Using
            End Using
            Return String.Empty
        Catch ex As Exception
            Dim ok As Boolean = GenericException(ex, Le("IADD:232"), ex.Message)
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Same filter as above but collects every row; on error the values read so far are returned
    ''' after reporting.
    ''' </summary>
    Private Function GetMailingInfoList(ByRef envDB As DBOLE, type As String) As String()
        'Customers Only. Return the values of the given type
        Dim ret As List(Of String) = New List(Of String)
        Try
            Dim sql As String = "Select [value] from wlcustomerlistmailinginfo WHERE TYPE='" & type & "' and wlcustomerid=" & jsonCustomer.wlcustomerid

            Using command As OleDbCommand = New OleDbCommand()
                command.Connection = envDB.connection

                command.CommandText = sql
                Using envRS As OleDbDataReader = command.ExecuteReader
                    Do While envRS.Read()
                        ret.Add(FVS(envRS, "value"))
                    Loop
                End Using
            End Using

        Catch ex As Exception
            Dim ok As Boolean = GenericException(ex, Le("iADD:2322"), ex.Message)
        End Try
        Return ret.ToArray
    End Function
    ''' <summary>
    ''' Reads through QueryMailingInfoRecord and returns the first row or Nothing; the CPC setters
    ''' use the row's id to choose update or add.
    ''' </summary>
    Private Function GetMailingInfoRecordSingleValue(type As String) As JSONCustomerMailingInfo
        Dim sql As String = "Select * from wlcustomerlistmailinginfo WHERE TYPE='" & type & "' and wlcustomerid=" & jsonCustomer.wlcustomerid
        Dim list() As JSONCustomerMailingInfo = QueryMailingInfoRecord(sql)
        If list.Length = 0 Then Return Nothing
        Return list(0)
    End Function
    ''' <summary>
    ''' Matches type, customer and the exact value text, with apostrophes doubled; used by the
    ''' delete methods.
    ''' </summary>
    Private Function GetMailingInfoRecord(type As String, val As String) As JSONCustomerMailingInfo
        Dim sql As String = "Select * from wlcustomerlistmailinginfo WHERE TYPE='" & type & "' and wlcustomerid=" & jsonCustomer.wlcustomerid & " and value='" & Replace(val, "'", "''") & "'"
        Dim list() As JSONCustomerMailingInfo = QueryMailingInfoRecord(sql)
        If list.Length = 0 Then Return Nothing
        Return list(0)
    End Function
    Private Function GetMailingInfoRecordByID(ID As String) As JSONCustomerMailingInfo
        Dim sql As String = "Select * from wlcustomerlistmailinginfo WHERE ID=" & GetAnyInteger(ID)
        Dim list() As JSONCustomerMailingInfo = QueryMailingInfoRecord(sql)
        If list.Length = 0 Then Return Nothing
        Return list(0)
    End Function
    ''' <summary>
    ''' Shared reader for full mailing-info rows that opens and closes its own connection, so
    ''' callers need none. Errors are reported, and the rows read so far are returned.
    ''' </summary>
    Private Shared Function QueryMailingInfoRecord(sql As String) As JSONCustomerMailingInfo()
        Dim list As List(Of JSONCustomerMailingInfo) = New List(Of JSONCustomerMailingInfo)
        Dim t As JSONCustomerMailingInfo
        Dim envDB As DBOLE = Nothing
        Try
            envDB = New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Dim command As OleDbCommand = New OleDbCommand()
            command.Connection = envDB.connection
            command.CommandText = sql
            Using envRS As OleDbDataReader = command.ExecuteReader
                Do While envRS.Read()
                    t = New JSONCustomerMailingInfo
                    t.id = FVI(envRS, "id")
                    t.issuefrequency = FVS(envRS, "issuefrequency")
                    t.pubtitle = FVS(envRS, "pubtitle")
                    t.type = FVS(envRS, "type")
                    t.value = FVS(envRS, "value")
                    t.updatedate = FVS(envRS, "updatedate")
                    t.wlcustomerid = FVI(envRS, "wlcustomerid")
                    list.Add(t)
                Loop
            End Using
        Catch ex As Exception
            Dim ok As Boolean = GenericException(ex, Le("iADD:2323"), ex.Message, "iAddress™")
        Finally
            If envDB IsNot Nothing Then envDB.Close()
        End Try
        Return list.ToArray
    End Function
    ''' <summary>
    ''' Covers every customer's publications, since no customer filter is applied.
    ''' </summary>
    Public Shared Function GetAllUSPSPublications() As JSONCustomerMailingInfo()
        Dim sql As String = "Select * from wlcustomerlistmailinginfo WHERE TYPE='U'"
        Return QueryMailingInfoRecord(sql)

    End Function
#End Region
#Region "Define Special Data Classes"

#Region "USPermitInfo"
    ''' <summary>
    ''' Permit as number and ZIP; it travels as PermitNumber-PermitZip text, which FromString splits
    ''' back.
    ''' </summary>
    <Serializable>
    Public Class USPermitInfo
        Implements IEquatable(Of USPermitInfo)
        '* PermitNumber = 123456
        Public Property PermitNumber As String
        '* PermitZip = Z1A2B3
        Public Property PermitZip As String
        Public Sub New()
            Me.New(String.Empty, String.Empty)
        End Sub
        ''' <summary>
        ''' Takes the dash-joined text, not a bare permit number.
        ''' </summary>
        Public Sub New(StringList As String)
            FromString(StringList)
        End Sub
        Public Sub New(PermitNumber As String, PermitZip As String)
            Me.PermitNumber = PermitNumber
            Me.PermitZip = PermitZip
        End Sub
        Public Overrides Function ToString() As String
            'Converts to string for member variables
            Return PermitNumber & "-" & PermitZip
        End Function

        ''' <summary>
        ''' Needs exactly one dash: 123456-Z1A2B3 fills both parts, while text with no dash or two
        ''' dashes, such as 12-34-56, clears both, so values containing a dash do not round-trip.
        ''' </summary>
        Public Sub FromString(StringList As String)
            'Converts from string to member variables
            Dim uspsList() As String
            uspsList = StringList.Split("-"c)
            If uspsList.Length = 2 Then
                PermitNumber = uspsList(0)
                PermitZip = uspsList(1)
            Else
                PermitNumber = String.Empty
                PermitZip = String.Empty
            End If
        End Sub
        ''' <summary>
        ''' Value equality on both parts; List Contains and IndexOf rely on it to find a stored
        ''' permit.
        ''' </summary>
        Public Overloads Function Equals(other As USPermitInfo) As Boolean Implements IEquatable(Of USPermitInfo).Equals
            Return PermitNumber = other.PermitNumber AndAlso PermitZip = other.PermitZip
        End Function
        ''' <summary>
        ''' Other types compare False; a USPermitInfo goes to the typed overload.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj.GetType IsNot GetType(USPermitInfo) Then Return False
            Return Equals(DirectCast(obj, USPermitInfo))
        End Function
        ''' <summary>
        ''' IsFilled needs both parts and IsEmpty needs neither, so a half-filled permit is neither;
        ''' only filled permits are posted by the USPermit setter.
        ''' </summary>
        Public Function IsFilled() As Boolean
            Return Not (String.IsNullOrWhiteSpace(PermitNumber) OrElse String.IsNullOrWhiteSpace(PermitZip))
        End Function
        Public Function IsEmpty() As Boolean
            Return String.IsNullOrWhiteSpace(PermitNumber) AndAlso String.IsNullOrWhiteSpace(PermitZip)
        End Function
    End Class
#End Region
#Region "USMailerIDInfo"
    ''' <summary>
    ''' Mailer ID and CRID pair. The two-argument constructor takes CRID first, but the text form is
    ''' MailerID-CRID.
    ''' </summary>
    <Serializable>
    Public Class USMailerIDInfo
        Implements IEquatable(Of USMailerIDInfo)
        '* CRID = CR12345678
        Public Property CRID As String
        '* MailerID = A1234567
        Public Property MailerID As String
        Public Sub New()
            Me.New(String.Empty, String.Empty)
        End Sub
        Public Sub New(StringList As String)
            FromString(StringList)
        End Sub
        Public Sub New(CRID As String, MailerID As String)
            Me.CRID = CRID
            Me.MailerID = MailerID
        End Sub
        Public Overrides Function ToString() As String
            'Converts to string for member variables

            Return MailerID & "-" & CRID
        End Function

        ''' <summary>
        ''' Needs exactly one dash: the first part becomes MailerID and the second CRID; any other
        ''' count clears both.
        ''' </summary>
        Public Sub FromString(StringList As String)
            'Converts from string to member variables
            Dim uspsList() As String
            uspsList = StringList.Split("-"c)
            If uspsList.Length = 2 Then
                MailerID = uspsList(0)
                CRID = uspsList(1)
            Else
                CRID = String.Empty
                MailerID = String.Empty
            End If
        End Sub
        ''' <summary>
        ''' Value equality on both parts, used by List Contains and IndexOf in the USMailerID
        ''' setter.
        ''' </summary>
        Public Overloads Function Equals(other As USMailerIDInfo) As Boolean Implements IEquatable(Of USMailerIDInfo).Equals
            Return CRID = other.CRID AndAlso MailerID = other.MailerID
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj.GetType IsNot GetType(USMailerIDInfo) Then Return False
            Return Equals(DirectCast(obj, USMailerIDInfo))
        End Function
        ''' <summary>
        ''' As with permits, a half-filled pair is neither filled nor empty, and only filled pairs
        ''' are posted.
        ''' </summary>
        Public Function IsFilled() As Boolean
            Return Not (String.IsNullOrWhiteSpace(MailerID) OrElse String.IsNullOrWhiteSpace(CRID))
        End Function
        Public Function IsEmpty() As Boolean
            Return String.IsNullOrWhiteSpace(MailerID) AndAlso String.IsNullOrWhiteSpace(CRID)
        End Function
    End Class
#End Region
#End Region
End Class
