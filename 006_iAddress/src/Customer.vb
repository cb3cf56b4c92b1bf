' Represents one customer's mailing record. The record is read from the wlcustomer table of the
' local settings database, together with the related wlcustomerlistmailinginfo rows that fill the
' lists of mailer IDs, permits and PAF IDs. Each list has one selected entry. Changes go to a
' settings servlet as JSON posts. After a successful post, SynchronizeEnvset downloads customers,
' mailing info, seed groups and seed records again and rebuilds each local table by deleting all
' rows and inserting the reply, so the local tables act as a cache of the server. Constructors
' pick a record by id, by name or by default type "I" and copy it in through SetMemberVariables,
' and the XML and config writers and readers carry the selection into and out of job files. Option
' Compare Text makes = and Select Case string tests case-insensitive everywhere here, including
' the Equals methods of the nested permit and mailer ID classes.
Option Compare Text

Imports System.IO

''' <summary>
''' Customers were formerly known as vendors. (The term 'vendor' may still be found in some areas of the code, particularly in the configuration
''' files.) A Customer represents a company whose mailing information is kept in the settings database.
''' The Default Customer (type "I") holds the software owner's own information.
''' </summary>
<Serializable()>
Public Class Customer
    Implements ICloneable

    ''' <summary>
    ''' Action codes sent in the "action" field of a post. SetCustomerMailingInfoToServer appends
    ''' the mailer ID type letter to them, and the seed calls append "G" or "S".
    ''' </summary>
    Private Const ACTION_ADD = "A"
    Private Const ACTION_DELETE = "D"
    Private Const ACTION_UPDATE = "U"

    ''' <summary>
    ''' Letters stored in the type column of wlcustomerlistmailinginfo that tell the kinds of
    ''' mailing-info rows apart. GetMailingInfoList and the record lookups filter on them, while the
    ''' CPC numbers use the literal letters "A" and "P" instead.
    ''' </summary>
    Private Const USTYPE_MAILERID = "M"
    Private Const USTYPE_PAFID = "I"
    Private Const USTYPE_PUBNUMBER = "U"
    Private Const USTYPE_PERMITNUMBER = "N"

    Public Const US_PERMITHOLDER = "permitHolder"
    Public Const US_MAILINGAGENT = "mailingAgent"
    Public Const US_PREPAREDFOR = "preparedFor"

    ''' <summary>
    ''' Passing this string to the String constructor parses to 0, which is not above zero, so
    ''' SetDefault runs and loads the type "I" record.
    ''' </summary>
    Public Const DEFAULT_CUSTOMER As String = "0"
    ''' <summary>
    ''' Values of the wlcustomer type column. GetCustomersList and SetDefault filter on the same
    ''' letters, with GetCustomersList writing them literally into its SQL.
    ''' </summary>
    Friend Const CUSTOMER_TYPE_DEFAULT As String = "I"
    Friend Const CUSTOMER_TYPE_CUSTOMERS_CUSTOMER As String = "C"

    ''' <summary>
    ''' ClearValues sets every selection index to -1. The two assignments below then add an empty
    ''' mailer ID and an empty permit to the fresh lists and select them at index 0. Because neither
    ''' is filled, nothing is posted, and USMailerID and USPermit return an object instead of
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        ClearValues()
        USMailerID = New USMailerIDInfo
        USPermit = New USPermitInfo
    End Sub

    ''' <summary>
    ''' Customer name or customer WL ID (wlcustomerid)
    ''' </summary>
    Public Sub New(ByVal customerInfo As String)
        ' The base constructor must run first so that the lists exist before SetMemberVariables
        ' replaces them.
        Me.New()
        Dim customerID As Integer

        ' Worked cases: "125" loads wlcustomerid 125, while "0" or "-3" loads the default owner
        ' record. A non-numeric string such as "Harbour Mail" is looked up by name.
        If Integer.TryParse(customerInfo, customerID) Then
            If customerID > 0 Then
                SetCustomerById(customerID)
            Else
                SetDefault()
            End If
        Else
            ' SetCustomerByCustomerName returns False on a miss and leaves only the name set. The
            ' result is not checked here, so an unknown name gives an object with that name and
            ' otherwise empty fields.
            SetCustomerByCustomerName(customerInfo)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the String constructor without the parsing step: a positive id is looked up,
    ''' and zero or a negative id loads the default record.
    ''' </summary>
    Public Sub New(ByVal customerWlID As Integer)
        Me.New()
        If customerWlID > 0 Then
            SetCustomerById(customerWlID)
        Else
            SetDefault()
        End If
    End Sub

    ''' <summary>
    ''' Copies the row under envRS into jsonCustomer and then into the properties. It then reuses
    ''' the open envDB connection to read the CPC numbers and the mailer ID, permit and PAF ID rows.
    ''' The order matters: the later queries filter on jsonCustomer.wlcustomerid, so it must be set
    ''' from the row first. The caller keeps ownership of envDB and envRS and must keep both open
    ''' until this returns.
    ''' </summary>
    Private Sub SetMemberVariables(ByRef envDB As DBOLE, ByRef envRS As OleDb.OleDbDataReader)

        ' SetJSONCustomer writes every field of jsonCustomer from the current row, so no value
        ' from a previously loaded customer survives.
        SetJSONCustomer(envRS, jsonCustomer)

        ' The id is kept as text. Once a row is loaded it is never blank (0 becomes "0"), which
        ' ToXML relies on to decide whether to write the address fields.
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

        ' Each reads only the first row of its type for this customer and gives an empty string
        ' when there is none.
        CPCNumber = GetCPCNumber(envDB)
        ContractCPCNumber = GetCPCPublicationNumber(envDB)

        ' The lists from the constructor are replaced rather than extended. When the customer has
        ' no stored mailer IDs, one empty placeholder is added so that the getter, ToString and
        ' ToXML always have an entry to call ToString on.
        _USMailerIDs = New List(Of USMailerIDInfo)
        _USMailerIDs.AddRange(GetUSPSMailerID(envDB))
        If USMailerIDs.Count = 0 Then
            _USMailerIDs.Add(New USMailerIDInfo)
        End If
        ' Selects the first stored mailer ID, in the order the rows come back from the query.
        indexUSMailerID = 0

        _USPermits = New List(Of USPermitInfo)
        _USPermits.AddRange(GetUSPSPermit(envDB))
        If USPermits.Count = 0 Then
            _USPermits.Add(New USPermitInfo)
        End If
        indexUSPermit = 0

        ' PAF IDs get no placeholder. With no rows, indexUSPAFID keeps whatever value it had (-1
        ' after construction), and the USPAFID getter then returns an empty string.
        _USPAFIDs = New List(Of String)
        _USPAFIDs.AddRange(GetUSPSPAFIDList(envDB))
        If USPAFIDs.Count > 0 Then
            indexUSPAFID = 0
        End If

    End Sub

    Private _Address As String
    Public Property Address() As String
        Get
            Return _Address
        End Get
        Set(ByVal Value As String)
            _Address = Value
        End Set
    End Property

    Private _City As String
    Public Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal Value As String)
            _City = Value
        End Set
    End Property

    Private _ProvState As String
    Public Property ProvState() As String
        Get
            Return _ProvState
        End Get
        Set(ByVal Value As String)
            _ProvState = Value
        End Set
    End Property

    Private _PCZip As String
    Public Property PCZip() As String
        Get
            Return _PCZip
        End Get
        Set(ByVal Value As String)
            _PCZip = Value
        End Set
    End Property

    Private _Country As String
    Public Property Country() As String
        Get
            Return _Country
        End Get
        Set(ByVal Value As String)
            _Country = Value
        End Set
    End Property

    Private _Telephone As String
    Public Property Telephone() As String
        Get
            Return _Telephone
        End Get
        Set(ByVal Value As String)
            _Telephone = Value
        End Set
    End Property

    Private _Email As String
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal Value As String)
            _Email = Value
        End Set
    End Property

    Private _ContractCPCNumber As String
    Public Property ContractCPCNumber() As String
        Get
            Return _ContractCPCNumber
        End Get
        Set(ByVal Value As String)
            _ContractCPCNumber = Value
        End Set
    End Property

    Private _CPCNumber As String
    Public Property CPCNumber() As String
        Get
            Return _CPCNumber
        End Get
        Set(ByVal Value As String)
            _CPCNumber = Value
        End Set
    End Property

    Private _CustomerName As String
    Public Property CustomerName() As String
        Get
            Return _CustomerName
        End Get
        Set(ByVal Value As String)
            _CustomerName = Value
        End Set
    End Property

    Private _ContactName As String
    Public Property ContactName() As String
        Get
            Return _ContactName
        End Get
        Set(ByVal Value As String)
            _ContactName = Value
        End Set
    End Property

    Private _WLCustomerID As String
    Public Property WLCustomerID() As String
        Get
            Return _WLCustomerID
        End Get
        Set(ByVal Value As String)
            _WLCustomerID = Value
        End Set
    End Property

    'can return nothing if the is no value
    Private _USMailerIDs As List(Of USMailerIDInfo)
    ''' <summary>
    ''' Position of the selected entry in _USMailerIDs. -1 means nothing is selected.
    ''' </summary>
    Private indexUSMailerID As Integer
    ''' <summary>
    ''' Returns the live list, not a copy, so callers that add or remove items change the range that
    ''' indexUSMailerID points into.
    ''' </summary>
    Public ReadOnly Property USMailerIDs() As List(Of USMailerIDInfo)
        Get
            Return Me._USMailerIDs
        End Get
    End Property
    Public Property USMailerID() As USMailerIDInfo
        Get
            ' A deselected index gives Nothing. An index past the end is pulled back to the last
            ' entry: with 3 items and an index of 5 the index becomes 2, and the change is stored.
            If indexUSMailerID < 0 Then Return Nothing
            If indexUSMailerID >= Me.USMailerIDs.Count Then indexUSMailerID = Me.USMailerIDs.Count - 1
            Return Me.USMailerIDs(indexUSMailerID)
        End Get
        Set(ByVal value As USMailerIDInfo)
            ' Assigning Nothing only deselects. The list itself is left as it is.
            If value Is Nothing Then
                indexUSMailerID = -1
                Return
            End If
            ' Contains uses USMailerIDInfo.Equals, which compares MailerID and CRID ignoring case,
            ' so an equal value already in the list is selected rather than added twice. A new
            ' value with both parts set is also posted to the server with sync, which runs a full
            ' SynchronizeEnvset. A new value with an empty part is only kept locally.
            If Not Me.USMailerIDs.Contains(value) Then
                Me._USMailerIDs.Add(value)
                If value.IsFilled Then
                    AddUSPSMailerID(value)
                End If
            End If
            ' IndexOf also goes through Equals, so the first equal entry is selected even when
            ' value is a different instance.
            indexUSMailerID = USMailerIDs.IndexOf(value)
        End Set
    End Property

    'can return nothing if the is no value
    Private _USPermits As List(Of USPermitInfo)
    ''' <summary>
    ''' Position of the selected entry in _USPermits. -1 means nothing is selected.
    ''' </summary>
    Private indexUSPermit As Integer
    Public ReadOnly Property USPermits() As List(Of USPermitInfo)
        Get
            Return Me._USPermits
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rules as USMailerID: Nothing deselects, an index past the end is clamped,
    ''' and a new permit with both number and ZIP set is added and posted with sync.
    ''' </summary>
    Public Property USPermit() As USPermitInfo
        Get
            If indexUSPermit < 0 Then Return Nothing
            If indexUSPermit >= Me.USPermits.Count Then indexUSPermit = Me.USPermits.Count - 1
            Return Me.USPermits(indexUSPermit)
        End Get
        Set(ByVal value As USPermitInfo)
            If value Is Nothing Then
                indexUSPermit = -1
                Return
            End If
            ' Equality here means the same permit number and ZIP ignoring case, as defined by
            ' USPermitInfo.Equals.
            If Not Me.USPermits.Contains(value) Then
                Me._USPermits.Add(value)
                If value.IsFilled Then
                    AddUSPSPermitNumber(value)
                End If
            End If
            indexUSPermit = USPermits.IndexOf(value)
        End Set
    End Property

    'can return nothing if the is no value
    Private _USPAFIDs As List(Of String)
    ''' <summary>
    ''' Position of the selected PAF ID in _USPAFIDs. -1 means none is selected.
    ''' </summary>
    Private indexUSPAFID As Integer
    Public ReadOnly Property USPAFIDs() As List(Of String)
        Get
            Return Me._USPAFIDs
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other two selections, an empty string is returned instead of Nothing when nothing
    ''' is selected, so string callers such as WriteConfigFileUSString and ToXML need no null check.
    ''' </summary>
    Public Property USPAFID() As String
        Get
            ' When the list is empty, the clamp below sets the index to -1, and the second test
            ' then falls through to the empty string.
            If indexUSPAFID < 0 Then Return String.Empty
            If indexUSPAFID >= Me.USPAFIDs.Count Then indexUSPAFID = Me.USPAFIDs.Count - 1
            If indexUSPAFID >= 0 Then Return Me.USPAFIDs(indexUSPAFID)
            Return String.Empty
        End Get
        Set(ByVal value As String)
            ' Blank or whitespace-only input deselects without removing anything. ClearValues
            ' relies on this to reset the selection.
            If String.IsNullOrWhiteSpace(value) Then
                indexUSPAFID = -1
                Return
            End If
            ' List(Of String).Contains compares strings ordinally and ignores Option Compare Text,
            ' so "ab12" and "AB12" become two separate entries.
            If Not Me.USPAFIDs.Contains(value) Then
                Me._USPAFIDs.Add(value)
                ' PAF IDs are posted only for a customer that came from the database with a server
                ' id. AddCustomerMailingInfo would return early on id 0 anyway.
                If jsonCustomer.wlcustomerid <> 0 Then
                    AddUSPSPAFID(value)
                End If
            End If
            indexUSPAFID = Me.USPAFIDs.IndexOf(value)
        End Set
    End Property

    Private _TOUSID As String
    Public Property TOUSID() As String
        Get
            Return _TOUSID
        End Get
        Set(ByVal Value As String)
            _TOUSID = Value
        End Set
    End Property

    Private _CpcExpireDate As String
    Public Property CpcExpireDate() As String
        Get
            Return _CpcExpireDate
        End Get
        Set(ByVal Value As String)
            _CpcExpireDate = Value
        End Set
    End Property

    Private _CUSTOMER_MAILING_INFO_TABLE1 As String
    Public ReadOnly Property CUSTOMER_MAILING_INFO_TABLE1() As String
        Get
            Return _CUSTOMER_MAILING_INFO_TABLE1
        End Get
    End Property

    Private _Officeofdeposit As String
    Public Property Officeofdeposit As String
        Get
            Return _Officeofdeposit
        End Get
        Set(ByVal Value As String)
            _Officeofdeposit = Value
        End Set
    End Property

    Private _Officepc As String
    Public Property Officepc As String
        Get
            Return _Officepc
        End Get
        Set(ByVal Value As String)
            _Officepc = Value
        End Set
    End Property

    Private _Officesitenumber As String
    Public Property Officesitenumber As String
        Get
            Return _Officesitenumber
        End Get
        Set(ByVal Value As String)
            _Officesitenumber = Value
        End Set
    End Property
    Private _TaxRate As Double
    Public Property TaxRate() As Double
        Get
            Return _TaxRate
        End Get
        Set(ByVal value As Double)
            _TaxRate = value
        End Set
    End Property
    ''' <summary>
    ''' The record as last loaded. Its wlcustomerid, which is 0 when nothing was loaded, scopes
    ''' every mailing-info query and post in this class, and UpdateCustomer and
    ''' DeleteCustomerOnServer send this object rather than the properties.
    ''' </summary>
    Public jsonCustomer As New JSONCustomer

    ''' <summary>
    ''' Builds a multi-line text summary. It expects a permit and a mailer ID to be selected, which
    ''' the constructors and SetMemberVariables arrange.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim value As String

        value = "Customer:    " & CustomerName & vbCrLf &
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
                "US Permit:   " & USPermit.ToString() & vbCrLf &
                "US MailerID: " & USMailerID.ToString

        Return value
    End Function

#Region "Fill Combo Box"

    ''' <summary>
    ''' Adds the owner company first, then the customers' customers. When inCustName is not blank,
    ''' the box text is first set to the owner's name and then replaced if a customer's name matches
    ''' inCustName. For example, an inCustName that matches no customer leaves the owner's name
    ''' showing.
    ''' </summary>
    Public Shared Sub FillComboBoxCompanyAndCustomerAndSet(ByRef cmb As ComboBox, ByRef inCustName As String, Optional ByVal clear As Boolean = True)
        If clear Then cmb.Items.Clear()
        ' setText is passed by reference, but the argument here is an expression, so nothing is
        ' written back.
        FillComboBoxCompanyAndSet(cmb, Not String.IsNullOrWhiteSpace(inCustName), False)
        FillComboBoxAndSet(cmb, inCustName, False, False)
    End Sub

    ''' <summary>
    ''' Owner first, then the customers sorted by name. A single clear is done here, and the two
    ''' helpers are told not to clear again.
    ''' </summary>
    Public Shared Sub FillComboBoxCompanyAndCustomer(ByRef cmb As ComboBox, Optional ByVal clear As Boolean = True)
        If clear Then cmb.Items.Clear()
        FillComboBoxCompany(cmb, False)
        FillComboBox(cmb, False)
    End Sub

    ''' <summary>
    ''' Passing an empty name means no entry is chosen as the box text.
    ''' </summary>
    Public Shared Sub FillComboBox(ByRef cmb As ComboBox, Optional ByVal clear As Boolean = True)
        If clear Then cmb.Items.Clear()
        FillComboBoxAndSet(cmb, "", False)
    End Sub

    ''' <summary>
    ''' In addEUID mode each item is the tousid padded with spaces and cut to 12 characters, then a
    ''' tab, then the name with any tabs removed. Customers without a tousid are left out in that
    ''' mode. For example, tousid "EU123" gives "EU123", seven spaces, a tab and the name, and a
    ''' tousid longer than 12 characters is cut.
    ''' </summary>
    Public Shared Sub FillComboBoxAndSet(ByRef cmb As ComboBox, ByRef inCustName As String, Optional ByVal clear As Boolean = True, Optional ByVal addEUID As Boolean = False)
        If clear Then cmb.Items.Clear()
        Dim customers As JSONCustomer() = GetAllCustomerOfCustomer()

        For Each c As JSONCustomer In customers
            If addEUID Then
                If Not String.IsNullOrWhiteSpace(c.tousid) Then
                    cmb.Items.Add(Strings.Left(c.tousid & Space(40), 12) & vbTab & c.customername.Replace(vbTab, ""))
                End If
            Else
                cmb.Items.Add(c.customername)
            End If
            ' The name test ignores case under Option Compare Text. The box text is set to the
            ' plain name, even in addEUID mode where the items carry a prefix.
            If inCustName <> "" And inCustName = c.customername Then cmb.Text = c.customername
        Next c
        Return
    End Sub

    Public Shared Sub FillComboBoxCompany(ByRef cmb As ComboBox, Optional ByVal clear As Boolean = True)
        If clear Then cmb.Items.Clear()
        FillComboBoxCompanyAndSet(cmb, False, False)
    End Sub

    ''' <summary>
    ''' GetDefault returns the first owner record by name, or Nothing when there is none or the
    ''' settings file is missing. In that case the box is left unchanged.
    ''' </summary>
    Public Shared Sub FillComboBoxCompanyAndSet(ByRef cmb As ComboBox, ByRef setText As Boolean, ByVal clear As Boolean)
        If clear Then cmb.Items.Clear()
        Dim customer As JSONCustomer = GetDefault()
        If customer IsNot Nothing Then
            cmb.Items.Add(customer.customername)
            If setText Then cmb.Text = customer.customername

        End If
    End Sub
#End Region

#Region " Write, Read Configuration and XML "

    ''' <summary>
    ''' Writes key=value lines. mailOnBehalf picks which key family is written, so the same customer
    ''' can fill either block.
    ''' </summary>
    Public Function WriteConfigFileString(ByVal mailOnBehalf As Boolean) As String

        Dim prefix As String
        If mailOnBehalf Then
            prefix = "MAILONBEHALF"
        Else
            prefix = "CUSTOMER"
        End If

        Dim sb As New Text.StringBuilder
        ' The NAME and NUMBER keys have no underscore after the prefix while the others do, giving
        ' for example "CUSTOMERNAME=" beside "CUSTOMER_CITY=". Readers must use exactly these
        ' spellings.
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
    ''' The caller supplies the whole key prefix. Permit, mailer ID and CRID come from the selected
    ''' entries, so one of each must be selected.
    ''' </summary>
    Public Function WriteConfigFileUSString(ByVal CustomerPrefix As String) As String

        Dim sb As New Text.StringBuilder
        sb.AppendLine(CustomerPrefix & "COMPANY_NAME=" & CustomerName)
        sb.AppendLine(CustomerPrefix & "ADDRESS1=" & Address)
        ' Always written empty, because Address holds the whole street address in one field.
        sb.AppendLine(CustomerPrefix & "ADDRESS2=" & "")
        sb.AppendLine(CustomerPrefix & "CITY=" & City)
        sb.AppendLine(CustomerPrefix & "STATE_PROVINCE=" & ProvState)
        sb.AppendLine(CustomerPrefix & "ZIP_POSTAL=" & PCZip)
        sb.AppendLine(CustomerPrefix & "EMAIL=" & Email)
        sb.AppendLine(CustomerPrefix & "TELEPHONE=" & Telephone)
        sb.AppendLine(CustomerPrefix & "US_PERMIT_NUMBER=" & USPermit.PermitNumber)
        sb.AppendLine(CustomerPrefix & "US_PERMIT_ZIP=" & USPermit.PermitZip)
        sb.AppendLine(CustomerPrefix & "MAILERID=" & USMailerID.MailerID)
        sb.AppendLine(CustomerPrefix & "CRID=" & USMailerID.CRID)
        sb.AppendLine(CustomerPrefix & "PAFID=" & USPAFID)

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Writes sibling elements with no enclosing root, so the result has to be embedded in a larger
    ''' document. With objectName "SENDER" it starts with a SENDER_CUSTOMERID element holding
    ''' WLCustomerID. The mailer ID and permit are always written in their "a-b" ToString form.
    ''' </summary>
    Public Function ToXML(ByVal objectName As String) As String
        Dim rtn As String

        rtn = "<" & objectName & "_CUSTOMERID>" & WLCustomerID & "</" & objectName & "_CUSTOMERID>" & System.Environment.NewLine &
                "<" & objectName & "_USMAILERIDINFO>" & USMailerID.ToString & "</" & objectName & "_USMAILERIDINFO>" & System.Environment.NewLine &
                "<" & objectName & "_USPERMITINFO>" & USPermit.ToString & "</" & objectName & "_USPERMITINFO>"

        ' The address fields are written, URL-encoded, only when WLCustomerID is blank. That is
        ' the case for an object never filled from the database, because ClearValues does not
        ' reset WLCustomerID. Otherwise a reader recovers the fields by looking up the id.
        Dim customerIsEnvset = Not (String.IsNullOrWhiteSpace(WLCustomerID))

        If Not customerIsEnvset Then
            rtn &= System.Environment.NewLine & "<" & objectName & "_COMPANYNAME>" & modStandardUtils.URLEncode(CustomerName) & "</" & objectName & "_COMPANYNAME>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_CONTACTNAME>" & modStandardUtils.URLEncode(ContactName) & "</" & objectName & "_CONTACTNAME>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_ADDRESS>" & modStandardUtils.URLEncode(Address) & "</" & objectName & "_ADDRESS>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_CITY>" & modStandardUtils.URLEncode(City) & "</" & objectName & "_CITY>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_STATEPROVINCE>" & modStandardUtils.URLEncode(ProvState) & "</" & objectName & "_STATEPROVINCE>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_ZIPPOSTAL>" & modStandardUtils.URLEncode(PCZip) & "</" & objectName & "_ZIPPOSTAL>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_COUNTRY>" & modStandardUtils.URLEncode(Country) & "</" & objectName & "_COUNTRY>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_EMAIL>" & modStandardUtils.URLEncode(Email) & "</" & objectName & "_EMAIL>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_TELEPHONE>" & modStandardUtils.URLEncode(Telephone) & "</" & objectName & "_TELEPHONE>"
            rtn &= System.Environment.NewLine & "<" & objectName & "_PAFID>" & modStandardUtils.URLEncode(USPAFID) & "</" & objectName & "_PAFID>"
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Reads a customer back from XML written by ToXML, or from the older MVAR-tag format. It
    ''' always returns True, and unreadable input ends in the default customer.
    ''' </summary>
    Public Function FromXml(ByRef xml As String,
                        ByVal objectName As String) As Boolean
        Dim newPermit As New USPermitInfo
        Dim newMailerID As New USMailerIDInfo
        Dim customerID As Integer

        ' While walking the tree, Load_Node already writes the address properties and fills
        ' newPermit and newMailerID. The return value is the largest customer id found: -1 on a
        ' parse error or when no leaf was reached, 0 when no id element exists.
        customerID = FromNewXml(xml, objectName.ToUpper, newPermit, newMailerID)
        ' With a stored id, the record is reloaded from the database.
        If customerID > 0 Then
            SetCustomerById(customerID)
            ' A blank name after the lookup is taken as a missing record, and the default customer
            ' is loaded instead.
            If String.IsNullOrWhiteSpace(CustomerName) Then
                SetDefault()    'this is a default customer...
            Else
                ' The setters add the XML values to the lists and select them. A new value with
                ' both parts set is also posted to the server.
                USMailerID = newMailerID
                USPermit = newPermit
            End If
        Else
            ' Parses again using the old tag names, starting from an emptied Address. If the
            ' string is not well-formed XML, the default customer is loaded.
            If Not FromOldXml(xml, objectName) Then SetDefault()
            ' The new-format values are used only when the old-format pass left the selection
            ' empty. A half-filled entry does not count as empty.
            If USMailerID.IsEmpty And Not newMailerID.IsEmpty Then
                USMailerID = newMailerID
            End If
            If USPermit.IsEmpty And Not newPermit.IsEmpty Then
                USPermit = newPermit
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Any exception gives -1, which sends FromXml down the old-format path instead of failing.
    ''' </summary>
    Private Function FromNewXml(ByVal xml As String,
                            ByVal objectName As String,
                        ByRef permit As USPermitInfo,
                        ByRef mailerID As USMailerIDInfo) As Integer

        Try
            Dim doc As New System.Xml.XmlDocument

            doc.LoadXml(xml)

            Return Examine_Node(doc.DocumentElement, objectName, permit, mailerID)
        Catch ex As Exception
            ' The ByRef permit and mailer ID may already have been partly filled before the
            ' failure.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Unlike FromNewXml, only XmlException is caught, so other exceptions reach the caller.
    ''' </summary>
    Private Function FromOldXml(ByVal xml As String, ByVal objectName As String) As Boolean
        Dim permit As New USPermitInfo
        Dim mailerID As New USMailerIDInfo

        Try
            Dim doc As New System.Xml.XmlDocument
            doc.LoadXml(xml)
            ' Address must be emptied first because the two old address tags append to it. For
            ' example, "12 Main St" then "Unit 4" gives "12 Main StUnit 4", with no separator
            ' added.
            Address = String.Empty
            Examine_Node(doc.DocumentElement, objectName, permit, mailerID)
            ' Both are assigned even when the XML held no values. An empty entry then becomes the
            ' selection, or a new empty entry is added, and nothing is posted because it is not
            ' filled.
            USPermit = permit
            USMailerID = mailerID
            Return True
        Catch ex As System.Xml.XmlException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Walks the children of parentNode recursively and returns the largest customer id seen,
    ''' starting from -1. For example, two id elements holding 7 and 12 give 12.
    ''' </summary>
    Private Function Examine_Node(ByVal parentNode As System.Xml.XmlElement,
                              ByVal objectName As String,
                            ByRef permit As USPermitInfo,
                            ByRef mailerID As USMailerIDInfo) As Integer
        Dim customerID As Integer = -1
        For Each aNode As System.Xml.XmlElement In parentNode.ChildNodes
            ' An element with more than one child node is treated as a container and searched. An
            ' element with none or one child, such as a single text node, is handed to Load_Node
            ' as a field.
            If aNode.ChildNodes.Count > 1 Then
                customerID = System.Math.Max(customerID, Examine_Node(aNode, objectName, permit, mailerID))
            Else
                ' Fields inside a company element whose name attribute equals objectName are
                ' loaded, but any id they carry is ignored. The element name comes from
                ' Le("USCOMPANY") and is compared ignoring case.
                If parentNode.Name = modInternationalization.Le("USCOMPANY") AndAlso objectName = parentNode.GetAttribute("name") Then
                    Load_Node(aNode, objectName, permit, mailerID)
                Else

                    customerID = System.Math.Max(customerID, Load_Node(aNode, objectName, permit, mailerID))
                End If
            End If
        Next

        Return customerID
    End Function

    ''' <summary>
    ''' Maps one element to a property, or to the ByRef permit or mailer ID. It returns the parsed
    ''' id for the _CUSTOMERID element and 0 for anything else. MVAR tags are the old format, and
    ''' objectName-prefixed tags are the new one.
    ''' </summary>
    Private Function Load_Node(ByVal node As System.Xml.XmlElement,
                                    ByVal objectName As String,
                                    ByRef permit As USPermitInfo,
                                    ByRef mailerID As USMailerIDInfo) As Integer
        ' Select Case ignores case under Option Compare Text, so the upper-casing here and of
        ' objectName in FromXml is not needed for a match.
        Select Case node.Name.ToUpper
            Case "MVARCOMPANYNAME"

                CustomerName = modStandardUtils.URLDecode(node.InnerText)
            Case "MVARCONTACTNAME"

                ContactName = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARADDRESS1"

                ' Appends rather than assigns, so MVARADDRESS1 and MVARADDRESS2 are joined in
                ' document order. FromOldXml clears Address before the walk for this reason.
                Address = Address & modStandardUtils.URLDecode(node.InnerText)

            Case "MVARADDRESS2"

                Address = Address & modStandardUtils.URLDecode(node.InnerText)

            Case "MVARCITY"

                City = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARSTATEPROVINCE"

                ProvState = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARZIPPOSTAL"

                PCZip = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARCOUNTRY"

                Country = modStandardUtils.URLDecode(node.InnerText)

            Case "MVAREMAIL"

                Email = modStandardUtils.URLDecode(node.InnerText)

            ' Writes into the caller's permit object, not into the selected permit. The caller
            ' decides later whether to adopt it.
            Case "MVARUSPERMITNUMBER"

                permit.PermitNumber = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARUSPERMITZIP"

                permit.PermitZip = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARTELEPHONE"

                Telephone = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARMAILERID"

                mailerID.MailerID = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARCRID"

                mailerID.CRID = modStandardUtils.URLDecode(node.InnerText)

            Case "MVARPAFID"

                ' Goes through the USPAFID setter, so the value is added to the list, selected and
                ' posted when the customer has a server id.
                USPAFID = modStandardUtils.URLDecode(node.InnerText)

            ' Only the literal suffix is upper-cased. objectName is joined to it as passed in.
            Case objectName & "_CUSTOMERID".ToUpper
                Return GetAnyInteger(node.InnerText)
            Case objectName & "_USMAILERIDINFO".ToUpper

                mailerID.FromString(node.InnerText)

            Case objectName & "_USPERMITINFO".ToUpper

                permit.FromString(node.InnerText)

            Case objectName & "_COMPANYNAME".ToUpper

                CustomerName = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_CONTACTNAME".ToUpper

                ContactName = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_ADDRESS".ToUpper

                Address = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_CITY".ToUpper

                City = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_STATEPROVINCE".ToUpper

                ProvState = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_ZIPPOSTAL".ToUpper

                PCZip = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_COUNTRY".ToUpper

                Country = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_EMAIL".ToUpper

                Email = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_TELEPHONE".ToUpper

                Telephone = modStandardUtils.URLDecode(node.InnerText)

            Case objectName & "_PAFID".ToUpper

                USPAFID = modStandardUtils.URLDecode(node.InnerText)

        End Select
        Return 0
    End Function

#End Region

#Region "Recordset and Old Index Functions"

    'CAUTION: MUST REMOVE ENV FOR THIS TO WORK!
    Public Function SetRecordSet(ByVal id As Int16) As Boolean
        ' id is a zero-based row position in the unordered wlcustomer table, and -1 means reload
        ' by the current CustomerName. It returns True only when a row is finally loaded. Worked
        ' case: id 2 reads the third row; if its wlcustomerid is 15, the second query selects
        ' wlcustomerid = 15.
        Dim i As Integer
        Dim rid As Integer
        Dim sql1 As String
        Dim Nm As String = ""
        Dim envDB As DBOLE

        Try
            envDB = New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

            Try
                SetRecordSet = False

                If envDB Is Nothing Then Return False

                If Not envDB.DoesTableExist("wlcustomer") Then Return False

                ' The first pass only finds the row at position id and records how to find it
                ' again. The row is not loaded here.
                If id <> -1 Then
                    Try
                        Using cmd As New OleDb.OleDbCommand
                            cmd.Connection = envDB.connection
                            cmd.CommandText = "Select * FROM wlcustomer"

                            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                                Do While rs.HasRows
                                    rs.Read()

                                    ' i starts at 0 and counts rows read, so it equals id on row
                                    ' number id + 1.
                                    If i = id Then
                                        ' A row without a wlcustomerid is looked up again by its
                                        ' name. rid -1 selects the name query below.
                                        If FV(rs, "wlcustomerid") Is Nothing Then
                                            Nm = FVS(rs, "CustomerName")
                                            rid = -1
                                        Else
                                            Nm = ""
                                            rid = FVI(rs, "wlcustomerid")
                                        End If

                                        SetRecordSet = True

                                        Exit Do

                                    End If
                                    i += 1
                                Loop
                            End Using
                        End Using
                    Catch ex As Exception
                        SetRecordSet = False

                        Exit Function

                    End Try
                End If

                ' For -1, the name already held by this object is used.
                If id = -1 Then
                    rid = -1
                    Nm = Me.CustomerName
                End If

                ' The second query loads the row through SetMemberVariables while envDB is still
                ' open.
                If SetRecordSet Or id = -1 Then
                    Try

                        If rid = -1 Then
                            sql1 = "Select * FROM wlcustomer WHERE CustomerName = '" & Replace(Nm, "'", "''") & "'"
                        Else
                            sql1 = "SELECT * FROM wlcustomer WHERE wlcustomerid = " & rid
                        End If

                        Using cmd As New OleDb.OleDbCommand
                            cmd.Connection = envDB.connection
                            cmd.CommandText = sql1

                            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                                If rs.HasRows Then
                                    rs.Read()
                                    SetRecordSet = True
                                    Call SetMemberVariables(envDB, rs)
                                End If
                            End Using
                        End Using
                    Catch e As Exception
                        GenericException(e, Le("IADD:23017"), e.Message, "iAddress™")
                        SetRecordSet = False

                        Exit Function

                    End Try
                End If
            Finally
                ' Disposes the database on every path out of the inner Try, including the early
                ' Return False paths.
                If envDB IsNot Nothing Then envDB.Dispose()
            End Try
        Catch ex As Exception
            GenericException(ex, Le("IADD:23018"), ex.Message, "iAddress™")
            SetRecordSet = False

            Exit Function

        End Try

    End Function


#End Region


    ''' <summary>
    ''' Each of the non-batch adders posts with sync, which runs a full SynchronizeEnvset after the
    ''' post. The Batch variants skip that step, so a caller adding many values can synchronize once
    ''' at the end.
    ''' </summary>
    Friend Sub AddUSPSMailerID(ByVal val As USMailerIDInfo)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_MAILERID, val.ToString, "", "", True)
    End Sub

    ''' <summary>
    ''' Same post as AddUSPSMailerID but without sync, so the local cache stays as it was until the
    ''' caller synchronizes.
    ''' </summary>
    Friend Sub AddUSPSMailerIDBatch(ByVal Val As USMailerIDInfo)
        '12/12/2007 - For Batch process, include sync = false
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_MAILERID, Val.ToString, "", "", False)
    End Sub

    ''' <summary>
    ''' The row is found in the local cache by type and by the "mailerid-crid" string. If no row
    ''' matches, SetCustomerMailingInfoToServer returns "Record not found" without sending, and that
    ''' result is ignored here.
    ''' </summary>
    Friend Sub DeleteUSPSMailerID(ByVal val As USMailerIDInfo)
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecord(USTYPE_MAILERID, val.ToString())
        SetCustomerMailingInfoToServer(info, ACTION_DELETE, True)
    End Sub

    Friend Sub AddUSPSPermitNumber(ByVal val As USPermitInfo)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PERMITNUMBER, val.ToString, "", "", True)
    End Sub

    Friend Sub AddUSPSPermitNumberBatch(ByVal val As USPermitInfo)
        '12/12/2007 - For batch process, include sync = false
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PERMITNUMBER, val.ToString, "", "", False)
    End Sub

    Friend Sub DeleteUSPSPermitNumber(ByVal val As USPermitInfo)
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecord(USTYPE_PERMITNUMBER, val.ToString)
        SetCustomerMailingInfoToServer(info, ACTION_DELETE, True)
    End Sub


    Friend Sub AddUSPSPAFID(ByVal val As String)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PAFID, val, "", "", True)
    End Sub

    Friend Sub AddUSPSPAFIDBatch(ByVal val As String)
        'For batch process 12/12/2007 - Include sync = false
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PAFID, val, "", "", False)
    End Sub

    Friend Sub DeleteUSPSPAFID(ByVal val As String)
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecord(USTYPE_PAFID, val)
        SetCustomerMailingInfoToServer(info, ACTION_DELETE, True)
    End Sub

    ''' <summary>
    ''' The publication number goes in the value column. Title and issue frequency have their own
    ''' columns.
    ''' </summary>
    Friend Sub AddUSPSPublication(ByVal pubTitle As String, ByVal pubNumber As String, ByVal IssueFrequency As String)
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PUBNUMBER, pubNumber, pubTitle, IssueFrequency, True)
    End Sub

    Friend Sub AddUSPSPublicationBatch(ByVal pubTitle As String, ByVal pubNumber As String, ByVal IssueFrequency As String)
        'For batch process.  Include sync = false
        AddCustomerMailingInfo(ACTION_ADD, USTYPE_PUBNUMBER, pubNumber, pubTitle, IssueFrequency, False)
    End Sub

    ''' <summary>
    ''' Deletes by the cache row's id, not by value. An unknown id results in no post.
    ''' </summary>
    Friend Sub DeleteUSPSPublication(ByVal ID As String)
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecordByID(ID)
        SetCustomerMailingInfoToServer(info, ACTION_DELETE, True)
    End Sub

#Region " new JSON/Servlet Calls "
    ''' <summary>
    ''' Builds a mailing-info record for this customer and posts it. The action code is suffixed in
    ''' SetCustomerMailingInfoToServer.
    ''' </summary>
    Private Sub AddCustomerMailingInfo(ByVal action As String,
                                        ByVal type As String,
                                        ByVal val As String,
                                        ByVal pubtitle As String,
                                        ByVal issuefrequency As String, ByVal sync As Boolean)

        ' A customer without a server id, such as one built from XML or a name that was not found,
        ' never posts mailing info.
        If jsonCustomer.wlcustomerid = 0 Then Return
        ' Values are trimmed, so " 1234 " is stored as "1234".
        Dim info As New JSONCustomerMailingInfo With {.type = type, .value = Trim(val), .pubtitle = Trim(pubtitle), .issuefrequency = Trim(issuefrequency), .wlcustomerid = jsonCustomer.wlcustomerid}

        SetCustomerMailingInfoToServer(info, action, sync)

    End Sub
    ''' <summary>
    ''' Loads one record by its server id.
    ''' </summary>
    Friend Sub SetCustomerById(ByVal customerID As Integer)
        ' Reset first so that a missed lookup leaves wlcustomerid at 0, which blocks later
        ' mailing-info posts. The other properties keep their earlier values in that case.
        jsonCustomer = New JSONCustomer
        SetCustomerByQuery("SELECT * FROM wlcustomer where wlcustomerid=" & customerID.ToString)
    End Sub

    ''' <summary>
    ''' Returns True only when a row with a positive id and a non-blank name was loaded.
    ''' </summary>
    Public Function SetCustomerByCustomerName(ByVal Name As String) As Boolean
        If String.IsNullOrWhiteSpace(Name) Then Return False

        jsonCustomer = New JSONCustomer
        ' Single quotes are doubled for the SQL literal. For example, "Bay's Print" becomes
        ' 'Bay''s Print'.
        SetCustomerByQuery("SELECT * FROM wlcustomer where customername='" & Name.Replace("'", "''") & "'")
        If jsonCustomer.wlcustomerid > 0 And Not String.IsNullOrWhiteSpace(jsonCustomer.customername) Then
            Return True
        End If
        ' On a miss the object is cleared and keeps only the requested name, with an empty
        ' mailer ID and permit selected as in the constructor.
        ClearValues()
        USMailerID = New USMailerIDInfo
        USPermit = New USPermitInfo
        CustomerName = Name
        Return False
    End Function

    ''' <summary>
    ''' Opens the settings database read-only and loads the first row the query returns, if any.
    ''' Errors are reported through GenericException and otherwise leave the object unchanged.
    ''' </summary>
    Private Sub SetCustomerByQuery(ByVal sql As String)
        Try
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using cmd As New OleDb.OleDbCommand(sql, db.connection)
                    Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        ' With no row, SetMemberVariables is skipped, so jsonCustomer stays as the
                        ' caller reset it.
                        If dr.Read Then
                            Call SetMemberVariables(db, dr)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2320"), ex.Message, "iAddress™")
        End Try
    End Sub


    ''' <summary>
    ''' Sends jsonCustomer, not the properties. Edits made through the properties must be copied
    ''' into jsonCustomer before calling. Returns an empty string on success or the server's error
    ''' text.
    ''' </summary>
    Public Function UpdateCustomer() As String
        Return UpdateCustomerInternal()
    End Function

    ''' <summary>
    ''' On success, AddCustomerToServer has already rebuilt the local cache through
    ''' SynchronizeEnvset. Only then does the reload by name read the server's copy of the record.
    ''' </summary>
    Private Function UpdateCustomerInternal() As String
        Dim error_msg As String = AddCustomerToServer(jsonCustomer)
        If String.IsNullOrWhiteSpace(error_msg) Then
            SetCustomerByCustomerName(jsonCustomer.customername)
        End If
        Return error_msg
    End Function

    ''' <summary>
    ''' The customer record is serialized to a JSON string and then placed as a string inside the
    ''' outer JSON body, so the server receives it encoded twice. Exceptions from SendRequest or
    ''' from parsing the reply reach the caller.
    ''' </summary>
    Private Function AddCustomerToServer(ByRef jsconCust As JSONCustomer) As String
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim jsonData As String = jsonSerializer.Serialize(jsconCust)

        ' Action "U" is sent for both new and existing customers.
        Dim obj_post As Object = New With {.user = GetUserV5(),
                            .password = GetPasswordV5(),
                            .action = "U",
                            .customerrecord = jsonData}

        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, byteArray, "application/json", "POST")

        Dim SetResults As JSONSettingResult = jsonSerializer.Deserialize(Of JSONSettingResult)(result_post)
        ' The cache is refreshed only on success. On failure the local tables are not touched.
        If String.IsNullOrWhiteSpace(SetResults.errormessage) Then
            SynchronizeEnvset()
        Else
            Return SetResults.errormessage
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Sends one mailing-info record. Returns "Record not found" for Nothing, a translated message
    ''' for an unknown action, the server's error text, or an empty string on success. Callers in
    ''' this class discard the result.
    ''' </summary>
    Private Function SetCustomerMailingInfoToServer(ByRef info As JSONCustomerMailingInfo, ByVal inAction As String, ByVal sync As Boolean) As String
        If info Is Nothing Then Return "Record not found"
        If inAction = ACTION_ADD OrElse inAction = ACTION_DELETE OrElse inAction = ACTION_UPDATE Then
            ' The mailer ID letter is appended whatever the record's type. ACTION_DELETE becomes
            ' "DM" for a permit row as well, and the record's own type field carries the kind.
            inAction = inAction & USTYPE_MAILERID
        Else
            Return Lt("Invalid call to setCustomeMailingInfoToServer")
        End If

        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim jsonData As String = jsonSerializer.Serialize(info)

        Dim obj_post As Object = New With {.user = GetUserV5(),
                            .password = GetPasswordV5(),
                            .action = inAction,
                            .customermailinginfo = jsonData}

        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, byteArray, "application/json", "POST")

        Dim SetResults As JSONSettingResult = jsonSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(SetResults.errormessage) Then
            If sync Then SynchronizeEnvset()
        Else
            Return SetResults.errormessage
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Rebuilds the wlcustomer table from a JSON array of customers. The reply is parsed before
    ''' anything is deleted, so an unreadable reply leaves the table as it was.
    ''' </summary>
    Private Function UpdateCustomerCacheCheckExpiry(ByVal result_post As String) As String
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim jsconsettings As JSONCustomer()
        Try
            ' JavaScriptSerializer raises ArgumentException for text that is not valid JSON. That
            ' is the only exception caught below, and database errors reach the caller.
            jsconsettings = jsonSerializer.Deserialize(Of JSONCustomer())(result_post)
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                ' When the table is missing, nothing is deleted and the message is returned.
                If Not db.DoesTableExist("wlcustomer") Then
                    Return Lt("Customer data synchronize failed.") & System.Environment.NewLine & Lt("Table does not exist.")
                End If

                Using cmd = New OleDb.OleDbCommand
                    cmd.Connection = db.connection
                    ' Every row is removed and then re-inserted from the reply, so local rows that
                    ' are absent on the server disappear.
                    cmd.CommandText = "Delete From wlcustomer"
                    cmd.ExecuteNonQuery()
                End Using

                For Each js As JSONCustomer In jsconsettings
                    AddCustomerToCache(db, js)
                Next
            End Using

            Return String.Empty

        Catch ex As ArgumentException
            ' The full exception text, stack included, is appended to the message shown to the
            ' user.
            Return Lt("Customer data synchronize failed.") & System.Environment.NewLine & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Builds one message line for each customer whose terms-of-use ID has no date, a past
    ''' date or a date within the next seven days. An empty result means there is nothing to report.
    ''' </summary>
    Private Function CheckTOUSIDExpiry(ByVal result_post As String) As String
        ' Dates must be in yyyy-MM-dd form. Other text makes ParseExact throw, and nothing here
        ' catches it. The check reads the raw reply, not the cache, where past dates are replaced
        ' by a marker.
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim ExpiredTOUSID As String = ""
        Dim jsconall As JSONCustomer() = jsonSerializer.Deserialize(Of JSONCustomer())(result_post)

        For Each js As JSONCustomer In jsconall
            ' A tousid of Nothing also takes this branch, since VB compares Nothing equal to "".
            If "" = js.tousid OrElse "EU000000000" = js.tousid OrElse "SP000000000" = js.tousid Then
                'skip empty, English or French no expired date
            Else

                ' A non-skipped ID without a date is reported as invalid rather than expired.
                If String.Empty = js.cpcexpiredate Then
                    ExpiredTOUSID = ExpiredTOUSID & js.customername & " " & Lt("has an invalid Terms of Use ID") & " (" & js.tousid & ") " & Lt("from Canada Post.") & vbCrLf
                ElseIf Date.ParseExact(js.cpcexpiredate, "yyyy-MM-dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) <= DateAdd(DateInterval.Day, 7, Date.Today) Then
                    ' A date from today up to seven days ahead gets the "expire soon" text. If
                    ' today is day 15, days 15 to 22 get it, and day 14 or earlier gets the
                    ' expired message.
                    If Date.ParseExact(js.cpcexpiredate, "yyyy-MM-dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) >= Date.Today Then
                        ExpiredTOUSID = ExpiredTOUSID & js.customername & " " & Lt("has a Terms of Use ID from Canada Post that is going to expire soon") & " (" & js.cpcexpiredate & "). " & vbCrLf
                    Else
                        ExpiredTOUSID = ExpiredTOUSID & js.customername & " " & Lt("has an expired Terms of Use ID") & " (" & js.tousid & ") " & Lt("from Canada Post.") & vbCrLf
                    End If
                End If

            End If
        Next

        Return ExpiredTOUSID
    End Function

    ''' <summary>
    ''' Posts action "WLC" with the login id and returns the first type "I" record in the reply.
    ''' Returns Nothing when the request fails, when no owner record is present, or when the reply
    ''' contains "errormessage" anywhere, even inside a field value. The local cache is not changed.
    ''' </summary>
    Public Shared Function LoadCustomerFromServer(ByVal wlLoginID As String) As JSONCustomer
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer

        Dim obj_post As Object = New With {.user = GetUserV5(),
                                  .password = GetPasswordV5(),
                                  .scode = GetSoftwareCodeString(),
                                  .action = "WLC",
                                  .wlid = wlLoginID}

        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))

        Dim result_post As String

        Try
            result_post = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, byteArray, "application/json", "POST")
            ' Testing for the text "errormessage" tells an error object apart from the expected
            ' array before it is parsed.
            If result_post.Contains("errormessage") Then
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try


        Dim jsconall As JSONCustomer() = jsonSerializer.Deserialize(Of JSONCustomer())(result_post)
        For Each js As JSONCustomer In jsconall
            ' The reply may hold both owner and customer records. Only the owner type is accepted.
            If js.type = Customer.CUSTOMER_TYPE_DEFAULT Then '"I"
                Return js
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region " Add/Update/Delete record in Cache "

    ''' <summary>
    ''' Asks the server to delete the record held in jsonCustomer. This object keeps its values
    ''' afterwards.
    ''' </summary>
    Friend Sub DeleteCustomerOnServer()
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        ' As with updates, the record is sent as a JSON string inside the outer JSON body.
        Dim jsonData1 As String = jsonSerializer.Serialize(jsonCustomer)

        Dim obj_post As Object = New With {.user = GetUserV5(),
                            .password = GetPasswordV5(),
                            .action = ACTION_DELETE,
                            .customerrecord = jsonData1}

        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, byteArray, "application/json", "POST")

        Dim SetResults As JSONSettingResult = jsonSerializer.Deserialize(Of JSONSettingResult)(result_post)
        ' Server errors are shown as a warning here. The cache is refreshed only after a
        ' successful delete.
        If String.IsNullOrWhiteSpace(SetResults.errormessage) Then
            SynchronizeEnvset()
        Else
            IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, SetResults.errormessage, Lt("Synchronize"))
        End If
    End Sub

#End Region

#Region " old Load Save Stuff for copy to Customer.SaveInfoList()"

    ''' <summary>
    ''' Opens a job file as an .accdb database read-only. Any failure, including a missing file, is
    ''' swallowed. A failure partway through leaves the properties read before it set.
    ''' </summary>
    Public Sub LoadCASaveInfoFromJob(ByVal dbSource As String)
        Try
            Using db As New DBOLE(dbSource, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                LoadCASaveInfoFromJob(db)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads single values from the job's Save table, keyed by Idx. A missing key gives an empty
    ''' string. Country, Email and ContactName are not read here.
    ''' </summary>
    Public Sub LoadCASaveInfoFromJob(ByRef db As DBOLE)
        CustomerName = InternalLoadString(db, "CustomerName")
        CPCNumber = InternalLoadString(db, "CustomerNumber")
        ContractCPCNumber = InternalLoadString(db, "ContractNumber")
        ' The key for Address passes through Le, unlike the other keys.
        Address = InternalLoadString(db, Le("Address"))
        City = InternalLoadString(db, "City")
        ProvState = InternalLoadString(db, "prov")
        PCZip = InternalLoadString(db, "pc")
        Telephone = InternalLoadString(db, "telephone")
        TOUSID = InternalLoadString(db, "tousid")

    End Sub

    ''' <summary>
    ''' Fills the properties from plain strings. Mailer ID and permit arrive in "a-b" form. For
    ''' example, permit "1234-55555" gives number "1234" and ZIP "55555", and mailer ID "900001-ABC"
    ''' gives MailerID "900001" and CRID "ABC".
    ''' </summary>
    Public Sub LoadValuesFromStrings(ByVal custName As String, ByVal custNumber As String, ByVal custCnumber As String, ByVal custAdd As String, ByVal custCity As String, ByVal custProvState As String, ByVal custPCZip As String, ByVal custCountry As String, ByVal custMailerID As String, ByVal custPermitNumber As String, ByVal custPAFID As String, ByVal custTOUSID As String, ByVal custTelephone As String)

        CustomerName = custName
        CPCNumber = custNumber
        ContractCPCNumber = custCnumber
        Address = custAdd
        City = custCity
        ProvState = custProvState
        PCZip = custPCZip
        Country = custCountry
        ' Each assignment goes through its setter, so a new value with both parts set is posted to
        ' the server with sync, and so is the PAF ID when the customer has a server id.
        USMailerID = New USMailerIDInfo(custMailerID)
        USPermit = New USPermitInfo(custPermitNumber)
        USPAFID = custPAFID
        TOUSID = custTOUSID
        Telephone = custTelephone

    End Sub

#End Region

#Region " Object Security or Background Information "

    ''' <summary>
    ''' Country, Email, WLCustomerID, CpcExpireDate, the office fields, TaxRate and jsonCustomer are
    ''' not reset here.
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

        ' The list is replaced before deselecting, so the setter's Nothing branch only sets the
        ' index to -1 and touches neither list.
        _USMailerIDs = New List(Of USMailerIDInfo)
        USMailerID = Nothing

        _USPermits = New List(Of USPermitInfo)
        USPermit = Nothing

        _USPAFIDs = New List(Of String)
        USPAFID = String.Empty

    End Sub

    ''' <summary>
    ''' Returns the Value column of the first Save row whose Idx matches, or an empty string when
    ''' none does. The key is placed in a double-quoted SQL literal after passing through
    ''' SQLDoubleQuote.
    ''' </summary>
    Public Function InternalLoadString(ByRef db As DBOLE, ByRef pIdx As String) As String
        InternalLoadString = ""

        Using command As New OleDb.OleDbCommand
            command.Connection = db.connection
            ' The Value and Save names must match the job file's schema exactly.
            command.CommandText = "select Value from Save where Idx=""" & SQLDoubleQuote(pIdx) & """"

            Using rs As OleDb.OleDbDataReader = command.ExecuteReader
                If rs.Read() Then
                    InternalLoadString = FVS(rs, "Value")
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Makes a deep copy by serializing into memory and back, so the copy has its own lists and
    ''' selections. Every object reachable from the fields must be serializable, or Serialize
    ''' throws.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim stream As New MemoryStream
        Dim binary As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        binary.Serialize(stream, Me)
        stream.Seek(0, SeekOrigin.Begin)
        Return binary.Deserialize(stream)
    End Function

    ''' <summary>
    ''' ContactName and Email are also outside this test. A customer holding only those counts as
    ''' empty.
    ''' </summary>
    Friend Function IsEmpty() As Boolean
        If String.IsNullOrEmpty(CustomerName) AndAlso String.IsNullOrEmpty(CPCNumber) AndAlso String.IsNullOrEmpty(ContractCPCNumber) AndAlso String.IsNullOrEmpty(Address) AndAlso String.IsNullOrEmpty(City) AndAlso String.IsNullOrEmpty(ProvState) AndAlso String.IsNullOrEmpty(PCZip) AndAlso String.IsNullOrEmpty(Country) AndAlso String.IsNullOrEmpty(TOUSID) AndAlso String.IsNullOrEmpty(Telephone) Then
            'do not check permitnumber, permitzip, crid, mailerid and pafid, because it may have value from take-off file
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Owner and customer records together, sorted by name.
    ''' </summary>
    Public Shared Function GetAllCustomer() As JSONCustomer()

        Return GetCustomersList(True, True)

    End Function

    ''' <summary>
    ''' Only type "C" records, sorted by name. The combo-box fillers and UpdateAllCustomersPAFIds
    ''' use this list.
    ''' </summary>
    Public Shared Function GetAllCustomerOfCustomer() As JSONCustomer()

        Return GetCustomersList(False, True)

    End Function

    ''' <summary>
    ''' The first owner record by name. Returns Nothing when there is none, the settings file is
    ''' missing or the query fails.
    ''' </summary>
    Public Shared Function GetDefault() As JSONCustomer
        Dim customers As JSONCustomer() = GetCustomersList(True, False)

        If customers.Length = 0 Then Return Nothing
        Return customers(0)
    End Function

    ''' <summary>
    ''' The two flags choose which type letters are included.
    ''' </summary>
    Private Shared Function GetCustomersList(ByVal softwareOwner As Boolean,
                                             ByVal customerOfCustomer As Boolean) As JSONCustomer()
        Dim js As New List(Of JSONCustomer)
        Dim sql As String
        ' This returns an empty array when the settings file is missing, when neither flag
        ' is set or when the query fails.
        If Not IO.File.Exists(GetSettingsFile) Then
            Return {}
        Else
            ' Both flags together return every row, whatever its type letter.
            If softwareOwner And customerOfCustomer Then
                sql = "SELECT * FROM wlcustomer ORDER BY customername"
            ElseIf softwareOwner Then
                sql = "SELECT * FROM wlcustomer WHERE type='I' ORDER BY customername"
            ElseIf customerOfCustomer Then
                sql = "SELECT * FROM wlcustomer WHERE type='C' ORDER BY customername"
            Else
                Return {}
            End If

            Dim db As DBOLE = Nothing
            Try
                db = New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Using cmd As New OleDb.OleDbCommand
                    cmd.Connection = db.connection
                    cmd.CommandText = sql
                    Using reader = cmd.ExecuteReader()
                        Do While reader.Read()
                            Dim c As New JSONCustomer

                            ' Each row gets its own JSONCustomer, so the array items are
                            ' independent of each other.
                            SetJSONCustomer(reader, c)
                            js.Add(c)
                        Loop
                    End Using
                End Using
            Catch ex As Exception
                GenericException(ex, Le("IADD:23019"), "From getCustomerList:" & ex.Message, "iAddress™")
            Finally
                ' The database is closed whether or not the read failed.
                If db IsNot Nothing Then db.Close()
            End Try

            ' After an error, the rows read before it are still returned.
            Return js.ToArray()
        End If
    End Function

    ''' <summary>
    ''' Copies every column of the current row into js. The reader must already be positioned on a
    ''' row.
    ''' </summary>
    Private Shared Sub SetJSONCustomer(ByVal envRS As OleDb.OleDbDataReader,
                                       ByRef js As JSONCustomer)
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

    ''' <summary>
    ''' Takes the first type "I" row with no ORDER BY, while GetDefault sorts by name. With more
    ''' than one owner row, the two can pick different records.
    ''' </summary>
    Private Sub SetDefault()
        jsonCustomer = New JSONCustomer
        SetCustomerByQuery("SELECT * FROM wlcustomer where Type='" & CUSTOMER_TYPE_DEFAULT & "'")
    End Sub

#End Region

#Region " LoadCustomerFromServer() "


    ''' <summary>
    ''' Downloads, in order, the customers, the mailing info, the seed groups and the seed records,
    ''' and rebuilds each local table. It then runs the optional terms-of-use check and the PAF ID
    ''' update. Each step's error is shown as a warning and does not stop the following steps.
    ''' </summary>
    Public Sub SynchronizeEnvset()
        ' Instance methods run on a fresh object, so this object's fields and selections are not
        ' changed by the synchronization.
        Dim Customer As New Customer
        Dim jsonSerializer = New System.Web.Script.Serialization.JavaScriptSerializer


        'Get customer
        Dim obj_post As Object = New With {.user = GetUserV5(),
                                   .password = GetPasswordV5(),
                                   .scode = GetSoftwareCodeString(),
                                   .action = "C"}
        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))


        Dim Result_error As String
        Dim result_post As String

        Try
            ' Only this first request is guarded. On failure or an error reply the method returns
            ' silently before any table is touched. The later requests are not wrapped, and their
            ' exceptions reach the caller.
            result_post = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, byteArray, "application/json", "POST")
            If result_post.Contains("errormessage") Then
                Return
            End If
        Catch ex As Exception

            Return
        End Try

        ' This runs before the mailing info is rebuilt, so the wlcustomer table is current first.
        Result_error = Customer.UpdateCustomerCacheCheckExpiry(result_post)
        If Not String.IsNullOrWhiteSpace(Result_error) Then
            IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, Result_error, Lt("Synchronize"))
        End If

        'Expired Touids check
        If GetAutoCheckTOUSID = "1" Then
            ' Runs at most once per eight hours. For example, with the last check at 09:00, a sync
            ' at 17:00 gives 8 and skips it, while one at 18:00 gives 9 and runs it. A missing
            ' timestamp always runs it.
            If String.IsNullOrWhiteSpace(GetLastTOUSCheck()) OrElse DateDiff(DateInterval.Hour, GetAnyDate(GetLastTOUSCheck), Date.Now) > 8 Then
                'if no record of last Explost check then do it now
                'if last Explost check is more than every set of hours do it
                Result_error = Customer.CheckTOUSIDExpiry(result_post)
                If Not String.IsNullOrWhiteSpace(Result_error) Then
                    IAddressMessage(Nothing, modIAddressMessage.MessageType.mtInformation, Result_error, Lt("Expired"))
                End If
                ' The time is saved even when nothing was reported, which restarts the eight-hour
                ' window.
                SaveLastTOUSCheck(Now.ToString("yyyy-MM-dd HH:mm:ss"))

            End If
        End If

        'Get mailing Info
        obj_post = New With {.user = GetUserV5(),
                               .password = GetPasswordV5(),
                               .scode = GetSoftwareCodeString(),
                               .action = "CM"}

        byteArray = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        ' The customer request's reply was already used above, and this reply replaces it.
        result_post = SendRequest(C.SERVLET_SASWL_SETTINGS_URI, byteArray, "application/json", "POST")
        Result_error = Customer.UpdateCustomerMailingInformationCache(result_post)

        If Not String.IsNullOrWhiteSpace(Result_error) Then
            IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, Result_error, Lt("Synchronize"))
        End If

        'Get seed group
        obj_post = New With {.user = GetSerial(),
                         .action = "GL"}
        byteArray = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        result_post = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, byteArray, "application/json", "POST")
        Result_error = Customer.UpdateSeedGroupCache(result_post)

        If Not String.IsNullOrWhiteSpace(Result_error) Then
            IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, Result_error, Lt("Synchronize"))
        End If

        'Get seed record
        obj_post = New With {.user = GetSerial(),
                       .action = "SL"}
        byteArray = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        result_post = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, byteArray, "application/json", "POST")
        Result_error = Customer.UpdateSeedRecordCache(result_post)

        If Not String.IsNullOrWhiteSpace(Result_error) Then
            IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, Result_error, Lt("Synchronize"))
        End If

        'Update All Customers paf ids
        Result_error = Customer.UpdateAllCustomersPAFIds()

        If Not String.IsNullOrWhiteSpace(Result_error) Then
            IAddressMessage(Nothing, modIAddressMessage.MessageType.mtWarningOKOnly, Result_error, Lt("Synchronize"))
        End If

    End Sub

    ''' <summary>
    ''' Fetches the server's PAF ID list and adds any missing ones to the local lists of the owner
    ''' and the known customers. Returns an empty string on success or the error text otherwise.
    ''' </summary>
    Private Function UpdateAllCustomersPAFIds() As String
        Dim Customer As New Customer(0) 'Default customer

        Dim returnString As String

        'get list of all the latest paf ID
        Dim allCustomerIDs As New HashSet(Of Integer)
        Dim result As String
        Dim parts As String()
        ' Ids of the customers' customers. A PAF entry for an id outside this set, other than the
        ' owner, is ignored.
        For Each customerInfo As JSONCustomer In GetAllCustomerOfCustomer()
            allCustomerIDs.Add(customerInfo.wlcustomerid)
        Next

        Using wec As New WebClientEx
            ' The first post's reply must not be empty. It is used again below when building the
            ' token for the second request.
            result = wec.Post(C.SERVER_PAF_URL, C.SERVLET_PAF_SERVERUPTEST, wec.GetParameters(), False)
        End Using

        ' An empty reply means the server is unreachable, and no local data is changed.
        If String.IsNullOrEmpty(result) Then
            Return Lt("Failed to connect to the server:") & Space(1) & C.SERVER_PAF_URL
        End If

        Using wec As New WebClientEx
            ' The owner's id tells the server whose PAF list to return.
            wec.AddParameters({"securityToken=" & FLGSecurity.AES_Encrypt("FLAGSHIP" & result),
                                "usercustomerid=" & Customer.WLCustomerID})
            returnString = wec.Post(C.SERVER_PAF_URL, C.SERVLET_PAF_CUSTOMERPAFUPDATE, wec.GetParameters(), False)
        End Using

        ' The reply is expected as a decrypted text of "|"-separated triples: user id, PAF ID and
        ' date.
        returnString = FLGSecurity.AES_Decrypt(returnString)
        parts = returnString.Split("|")
        ' For example, 6 parts make two triples. A single part, or a count that is not a multiple
        ' of three, is treated as an error, and the decrypted text itself is returned.
        If parts.Length > 1 AndAlso parts.Length Mod 3 = 0 Then
            Using db As New DBOLE(modSettings.GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")
                For i As Integer = 0 To parts.Length - 1 Step 3
                    Dim user_id As Integer = GetAnyInteger(parts(i))
                    ' Pads to six digits, so "4521" becomes "004521". A longer value keeps only
                    ' its last six characters.
                    Dim pafid As String = Right("000000" & parts(i + 1), 6)
                    Dim lastupdate As DateTime = DateTime.ParseExact(parts(i + 2), "yyyy-MM-dd", Nothing)

                    ' Entries for the owner use the already loaded default customer, and entries
                    ' for known customers load that customer first.
                    If user_id = GetAnyInteger(Customer.WLCustomerID) Then
                        'update the PAF
                        UpdatePAFList(db, Customer, pafid)
                    ElseIf allCustomerIDs.Contains(user_id) Then
                        ' Each addition is posted with sync, which runs SynchronizeEnvset again,
                        ' including this method, before the loop continues.
                        UpdatePAFList(db, New Customer(user_id), pafid)
                    End If
                Next
            End Using
            Return String.Empty
        Else
            Return returnString
        End If

        Return (Lt("Unknown error in updating PAF IDs"))
    End Function

    ''' <summary>
    ''' Adds pafid to cust's list unless it is already stored. The stored list is read through the
    ''' open envDB, filtered by cust's id, and compared ignoring case.
    ''' </summary>
    Private Sub UpdatePAFList(ByRef envDB As DBOLE,
                              ByRef cust As Customer,
                              ByVal pafid As String)

        ' Reads the database, not cust's in-memory list, so only values already cached count as
        ' present.
        Dim paf_list As String() = cust.GetUSPSPAFIDList(envDB)
        For Each s As String In paf_list
            If s = pafid Then
                Return
            End If
        Next
        cust.AddUSPSPAFID(pafid)
    End Sub

#Region " Synchronize Seed Group and Seed "

    ''' <summary>
    ''' Rebuilds wlseedgroup the same way as the customer cache. The reply is parsed first, then all
    ''' rows are deleted and each group is inserted.
    ''' </summary>
    Private Function UpdateSeedGroupCache(ByVal result_post As String) As String
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim jsconseedgroup As JSONSeedGroup()
        Try
            jsconseedgroup = jsonSerializer.Deserialize(Of JSONSeedGroup())(result_post)
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                If Not db.DoesTableExist("wlseedgroup") Then
                    Return Lt("Seed Group data synchronize failed.") & System.Environment.NewLine & Lt("Table does not exist.")
                End If

                Using cmd = New OleDb.OleDbCommand
                    cmd.Connection = db.connection
                    cmd.CommandText = "Delete From wlseedgroup"
                    cmd.ExecuteNonQuery()
                End Using

                For Each js As JSONSeedGroup In jsconseedgroup
                    AddGroupToCache(db, js)
                Next
            End Using

            Return String.Empty

        Catch ex As ArgumentException
            Return Lt("Seed data synchronize failed.") & System.Environment.NewLine & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds wlseedrecords from the reply following the same parse, delete and insert order.
    ''' </summary>
    Private Function UpdateSeedRecordCache(ByVal result_post As String) As String
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim jsconseed As JSONSeedRecord()
        Try
            jsconseed = jsonSerializer.Deserialize(Of JSONSeedRecord())(result_post)
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                If Not db.DoesTableExist("wlseedrecords") Then
                    Return Lt("Seed Record data synchronize failed.") & System.Environment.NewLine & Lt("Table does not exist.")
                End If

                Using cmd = New OleDb.OleDbCommand
                    cmd.Connection = db.connection
                    cmd.CommandText = "Delete From wlseedrecords"
                    cmd.ExecuteNonQuery()
                End Using

                For Each js As JSONSeedRecord In jsconseed
                    AddSeedToCache(db, js)
                Next
            End Using

            Return String.Empty

        Catch ex As ArgumentException
            Return Lt("Seed data synchronize failed.") & System.Environment.NewLine & ex.ToString
        End Try
    End Function

#End Region

#Region " Synchronize Customer CustomerMailingInformation "
    ''' <summary>
    ''' Rebuilds wlcustomerlistmailinginfo, the table behind every mailer ID, permit, PAF ID and CPC
    ''' lookup in this class.
    ''' </summary>
    Private Function UpdateCustomerMailingInformationCache(ByVal result_post As String) As String
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim jsconcustinfo As JSONCustomerMailingInfo()
        Try
            jsconcustinfo = jsonSerializer.Deserialize(Of JSONCustomerMailingInfo())(result_post)
            Using db As New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READWRITE, False, "")

                If Not db.DoesTableExist("wlcustomerlistmailinginfo") Then
                    Return Lt("Customer data synchronize failed.") & System.Environment.NewLine & Lt("Table does not exist.")
                End If

                Using cmd = New OleDb.OleDbCommand
                    cmd.Connection = db.connection
                    cmd.CommandText = "Delete From wlcustomerlistmailinginfo"
                    cmd.ExecuteNonQuery()
                End Using

                For Each js As JSONCustomerMailingInfo In jsconcustinfo
                    AddCustomerMailingInfoToCache(db, js)
                Next
            End Using

            Return String.Empty

        Catch ex As ArgumentException
            Return Lt("Customer data synchronize failed.") & System.Environment.NewLine & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Inserts one cached mailing-info row, keeping the server's id so later updates and deletes by
    ''' id match.
    ''' </summary>
    Private Sub AddCustomerMailingInfoToCache(ByRef db As DBOLE, info As JSONCustomerMailingInfo)
        Using cmd As New OleDb.OleDbCommand
            cmd.Connection = db.connection
            ' The value column is bracketed because VALUE is a reserved word in Access SQL. OleDb
            ' binds the parameters by position, not by name, so their order below must match the
            ' column list.
            cmd.CommandText = "INSERT INTO wlcustomerlistmailinginfo ([value], pubtitle, issuefrequency, type, updatedate, wlcustomerid, id) VALUES (@value, @pubtitle, @issuefrequency, @type, @updatedate, @wlcustomerid, @id)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@value", info.value)
            cmd.Parameters.AddWithValue("@pubtitle", info.pubtitle)
            cmd.Parameters.AddWithValue("@issuefrequency", info.issuefrequency)
            cmd.Parameters.AddWithValue("@type", info.type)
            cmd.Parameters.AddWithValue("@updatedate", info.updatedate)
            cmd.Parameters.AddWithValue("@wlcustomerid", info.wlcustomerid)
            cmd.Parameters.AddWithValue("@id", info.id)

            ' A row that fails to insert is skipped silently. This differs from the customer,
            ' group and seed inserts, where the exception leaves the rebuild.
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Inserts one customer into wlcustomer. Parameters are positional, so their order must match
    ''' the column list.
    ''' </summary>
    Private Sub AddCustomerToCache(ByRef db As DBOLE, ByRef c As JSONCustomer)
        Using cmd As New OleDb.OleDbCommand
            cmd.Connection = db.connection
            cmd.CommandText = "INSERT INTO wlcustomer (customername, contactname, address, city, prov, pc, country, officepc, officeofdeposit, officesitenumber, telephonenum, Email, type, tousid, updatedate, taxrate, wlcustomerid, xcustomerid, cpcexpiredate) VALUES (@customername, @contactname, @address, @city, @prov, @pc, @country, @officepc, @officeofdeposit, @officesitenumber, @telephonenum, @Email, @type, @tousid, @updatedate, @taxrate, @wlcustomerid, @xcustomerid, @cpcexpiredate)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@customername", c.customername)
            ' Contact names are cut to 50 characters for the cache.
            cmd.Parameters.AddWithValue("@contactname", Strings.Left(c.contactname, 50))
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
            ' The cache stores a marker instead of a past or missing date: a blank date becomes
            ' "Invalid", a date before today becomes "Expired", and today or later is kept as
            ' given.
            If String.Empty = c.cpcexpiredate Then
                cmd.Parameters.AddWithValue("@cpcexpiredate", "Invalid")
            Else
                If Date.ParseExact(c.cpcexpiredate, "yyyy-MM-dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) >= Date.Today Then
                    cmd.Parameters.AddWithValue("@cpcexpiredate", c.cpcexpiredate)
                Else
                    cmd.Parameters.AddWithValue("@cpcexpiredate", "Expired")
                End If
            End If
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts one seed group into wlseedgroup.
    ''' </summary>
    Private Sub AddGroupToCache(ByRef db As DBOLE, ByRef g As JSONSeedGroup)

        Using cmd As New OleDb.OleDbCommand
            cmd.Connection = db.connection
            cmd.CommandText = "INSERT INTO wlseedgroup (seedGroupID,groupName,CustomerSerial) VALUES (@seedGroupID,@groupName,@CustomerSerial)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@seedGroupID", g.seedgroupid)
            cmd.Parameters.AddWithValue("@groupName", g.groupname)
            cmd.Parameters.AddWithValue("@CustomerSerial", g.customerserial)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Inserts one seed record into wlseedrecords, in the same positional parameter order as the
    ''' column list.
    ''' </summary>
    Private Sub AddSeedToCache(ByRef db As DBOLE, ByRef s As JSONSeedRecord)
        Using cmd As New OleDb.OleDbCommand
            cmd.Connection = db.connection
            cmd.CommandText = "INSERT INTO wlseedrecords (id,firstName,lastName,companyName,address1,address2,city,province,postalZip,name1,name2,name3,CustomerSerial,groupId) VALUES " &
                              " (@id,@firstName,@lastName,@companyName,@address1,@address2,@city,@province,@postalZip,@name1,@name2,@name3,@CustomerSerial,@groupId)"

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
            ' The group id arrives as text and is converted to a number for the insert.
            cmd.Parameters.AddWithValue("@groupId", GetAnyNumber(s.groupid))

            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Posts action "AG" to the seed servlet under the serial as user. The result is ignored, and a
    ''' successful post triggers a full SynchronizeEnvset.
    ''' </summary>
    Public Sub UpdateSeedGroup(ByRef groupid As Integer, ByRef groupname As String)
        Dim js As New JSONSeedGroup With {.seedgroupid = groupid.ToString, .groupname = groupname, .customerserial = GetSerial()}
        ChangeSeedGroupToServer(js, ACTION_ADD & "G")
    End Sub

    ''' <summary>
    ''' Posts action "DG" with the same record shape as an update.
    ''' </summary>
    Public Sub DeleteSeedGroup(ByRef groupid As Integer, ByRef groupname As String)
        Dim js As New JSONSeedGroup With {.seedgroupid = groupid.ToString, .groupname = groupname, .customerserial = GetSerial()}
        ChangeSeedGroupToServer(js, ACTION_DELETE & "G")
    End Sub

    ''' <summary>
    ''' Returns the server's error text, or an empty string after a successful post and full
    ''' resynchronization.
    ''' </summary>
    Private Function ChangeSeedGroupToServer(ByRef jsonSeedGroup As JSONSeedGroup, ByVal inAction As String) As String
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim jsonData As String = jsonSerializer.Serialize(jsonSeedGroup)

        Dim obj_post As Object = New With {.user = GetSerial(),
                         .action = inAction,
                         .seedgrouprecord = jsonData}

        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, byteArray, "application/json", "POST")

        Dim SetResults As JSONSettingResult = jsonSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(SetResults.errormessage) Then
            SynchronizeEnvset()
        Else
            Return SetResults.errormessage
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' The public methods take the seed first and the group second, while
    ''' ChangeSeedGroupRelationship takes the group before the seed.
    ''' </summary>
    Public Sub AddToSeedGroup(ByRef seedid As String, ByRef groupid As String)
        ChangeSeedGroupRelationship("ASG", groupid, seedid)
    End Sub

    Public Sub RemoveSeedFromGroup(ByRef seedid As String, ByRef groupid As String)
        ChangeSeedGroupRelationship("RSG", groupid, seedid)
    End Sub

    ''' <summary>
    ''' Sends the group and seed ids as plain fields rather than a record, using the codes "ASG" or
    ''' "RSG".
    ''' </summary>
    Private Function ChangeSeedGroupRelationship(ByRef inAction As String, ByRef inGroupID As String, ByRef inSeedID As String) As String
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer

        Dim obj_post As Object = New With {.user = GetSerial(),
                                 .action = inAction,
                                 .groupid = inGroupID,
                                 .seedid = inSeedID}

        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, byteArray, "application/json", "POST")

        Dim SetResults As JSONSettingResult = jsonSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(SetResults.errormessage) Then
            SynchronizeEnvset()
        Else
            Return SetResults.errormessage
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Posts action "AS" with the whole seed record. The server result is ignored.
    ''' </summary>
    Public Sub UpdateSeedRecord(ByRef seedid As Integer, ByRef firstname As String, ByRef lastname As String, ByRef companyname As String, ByRef address1 As String, ByRef address2 As String, ByRef city As String, ByRef province As String, ByRef postalzip As String, ByRef name1 As String, ByRef name2 As String, ByRef name3 As String, ByRef customerserial As String, ByRef groupid As String)

        Dim js As New JSONSeedRecord With {.id = seedid.ToString, .firstname = firstname, .lastname = lastname, .companyname = companyname, .address1 = address1, .address2 = address2, .city = city, .province = province, .postalzip = postalzip, .name1 = name1, .name2 = name2, .name3 = name3, .customerserial = customerserial, .groupid = groupid}

        ChangeSeedRecordToServer(js, ACTION_ADD & "S")

    End Sub

    Private Function ChangeSeedRecordToServer(ByRef jsonSeedRecord As JSONSeedRecord, ByVal inAction As String) As String
        Dim jsonSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
        Dim jsonData As String = jsonSerializer.Serialize(jsonSeedRecord)

        Dim obj_post As Object = New With {.user = GetSerial(),
                         .action = inAction,
                         .seedrecord = jsonData}

        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonSerializer.Serialize(obj_post))
        Dim result_post As String = SendRequest(C.SERVLET_SASWL_SEED_RECORD_SYNC_URI, byteArray, "application/json", "POST")

        Dim SetResults As JSONSettingResult = jsonSerializer.Deserialize(Of JSONSettingResult)(result_post)
        If String.IsNullOrWhiteSpace(SetResults.errormessage) Then
            SynchronizeEnvset()
        Else
            Return SetResults.errormessage
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Posts action "DS". The whole record is sent even though the server may need only the id.
    ''' </summary>
    Public Sub DeleteSeedRecord(ByRef seedid As Integer, ByRef firstname As String, ByRef lastname As String, ByRef companyname As String, ByRef address1 As String, ByRef address2 As String, ByRef city As String, ByRef province As String, ByRef postalzip As String, ByRef name1 As String, ByRef name2 As String, ByRef name3 As String, ByRef customerserial As String, ByRef groupid As String)
        Dim js As New JSONSeedRecord With {.id = seedid.ToString, .firstname = firstname, .lastname = lastname, .companyname = companyname, .address1 = address1, .address2 = address2, .city = city, .province = province, .postalzip = postalzip, .name1 = name1, .name2 = name2, .name3 = name3, .customerserial = customerserial, .groupid = groupid}
        ChangeSeedRecordToServer(js, ACTION_DELETE & "S")

    End Sub

    ''' <summary>
    ''' The customer's "A" mailing-info value, or an empty string when there is none.
    ''' </summary>
    Friend Function GetCPCNumber(ByRef envDB As DBOLE) As String
        Return GetMailingInfoSingleValue(envDB, "A")
    End Function

    Friend Function GetCPCPublicationNumber(ByRef envDB As DBOLE) As String
        Return GetMailingInfoSingleValue(envDB, "p")
    End Function

    Friend Sub SetCPCNumber(ByVal val As String)
        SetCPCNummberInternal(val, True)
    End Sub

    Friend Sub SetCPCNumberBatch(ByVal val As String)
        SetCPCNummberInternal(val, False)
    End Sub

    ''' <summary>
    ''' Writes the "A" value, updating the cached row when one exists and adding a new one
    ''' otherwise. The lookup reads the local cache, so the cache must be current to avoid a
    ''' duplicate add.
    ''' </summary>
    Private Sub SetCPCNummberInternal(ByVal val As String, ByVal sync As Boolean)
        If String.IsNullOrWhiteSpace(val) Then val = String.Empty

        ' A cached row carries its server id, which chooses update over add below.
        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecordSingleValue("A")
        If info Is Nothing Then
            info = New JSONCustomerMailingInfo With {.wlcustomerid = jsonCustomer.wlcustomerid, .type = "A"}
        End If
        info.value = val

        ' A new record has id 0, so it is sent as an add ("AM"). An existing row is sent as an
        ' update ("UM").
        If info.id > 0 Then
            SetCustomerMailingInfoToServer(info, ACTION_UPDATE, sync)
        Else
            SetCustomerMailingInfoToServer(info, ACTION_ADD, sync)
        End If
    End Sub

    Friend Sub SetCPPublicationNumber(ByVal val As String)
        SetCPPublicationNumberInternal(val, True)
    End Sub

    Friend Sub SetCPPublicationNumberBatch(ByVal val As String)
        SetCPPublicationNumberInternal(val, False)
    End Sub

    ''' <summary>
    ''' Same flow as the CPC number, for type "P".
    ''' </summary>
    Private Sub SetCPPublicationNumberInternal(ByVal val As String, ByVal sync As Boolean)
        If String.IsNullOrWhiteSpace(val) Then val = String.Empty

        Dim info As JSONCustomerMailingInfo = GetMailingInfoRecordSingleValue("P")
        If info Is Nothing Then
            info = New JSONCustomerMailingInfo With {.wlcustomerid = jsonCustomer.wlcustomerid, .type = "P"}
        End If
        info.value = val

        If info.id > 0 Then
            SetCustomerMailingInfoToServer(info, ACTION_UPDATE, sync)
        Else
            SetCustomerMailingInfoToServer(info, ACTION_ADD, sync)
        End If
    End Sub

    ''' <summary>
    ''' Finds the permit whose "number-zip" text matches, ignoring case, and selects it. On a miss,
    ''' an empty permit is assigned, and the setter selects an existing empty entry or appends one.
    ''' The returned object is always the one now selected.
    ''' </summary>
    Friend Function SelectPermit(ByVal permitString As String) As USPermitInfo
        For i As Integer = 0 To USPermits.Count - 1

            If USPermits(i).ToString = permitString Then
                indexUSPermit = i
                USPermit = USPermits(i)
                Return USPermits(i)

            End If
        Next
        ' The setter on the next line overwrites this index.
        indexUSPermit = -1
        USPermit = New USPermitInfo()
        Return USPermit
    End Function
#End Region
#Region " from CUSTOMER_MAILING_INFO_TABLE1 "
    'This table was combined along with many other tables.
    Friend Function GetUSPSPermit(ByRef envDB As DBOLE) As USPermitInfo()
        'USPS Data
        Dim permit As String()
        ' Each stored "number-zip" string is parsed into a permit. Strings without exactly one
        ' hyphen give an empty permit; for example "12-34-56" splits into three parts.
        permit = GetMailingInfoList(envDB, USTYPE_PERMITNUMBER)
        ' With no rows this declares a zero-length array, so an empty result needs no special
        ' case.
        Dim output(permit.Length - 1) As USPermitInfo
        For i As Integer = 0 To permit.Length - 1
            output(i) = New USPermitInfo(permit(i))
        Next
        Return output
    End Function

    ''' <summary>
    ''' The PAF IDs stored for this customer, as plain strings in table order.
    ''' </summary>
    Friend Function GetUSPSPAFIDList(ByRef envDB As DBOLE) As String()

        Return GetMailingInfoList(envDB, USTYPE_PAFID)

    End Function

    ''' <summary>
    ''' Parsed the same way as permits, from "mailerid-crid" strings.
    ''' </summary>
    Friend Function GetUSPSMailerID(ByRef envDB As DBOLE) As USMailerIDInfo()
        'USPS Data
        Dim info As String()
        info = GetMailingInfoList(envDB, USTYPE_MAILERID)
        Dim output(info.Length - 1) As USMailerIDInfo
        For i As Integer = 0 To info.Length - 1
            output(i) = New USMailerIDInfo(info(i))
        Next

        Return output

    End Function

    Friend Function GetUSPSPublication(ByRef envDB As DBOLE) As String()

        Return GetMailingInfoList(envDB, USTYPE_PUBNUMBER)

    End Function

    ''' <summary>
    ''' Returns the first value of the given type for this customer in table order, or an empty
    ''' string when there is none or the query fails.
    ''' </summary>
    Private Function GetMailingInfoSingleValue(ByRef envDB As DBOLE, ByVal type As String) As String
        Try
            Using cmd As New OleDb.OleDbCommand
                cmd.Connection = envDB.connection
                ' Filters on jsonCustomer.wlcustomerid, so with nothing loaded it matches only
                ' rows stored under id 0.
                cmd.CommandText = "Select [value] from wlcustomerlistmailinginfo WHERE TYPE='" & type & "' and wlcustomerid=" & jsonCustomer.wlcustomerid

                Using reader = cmd.ExecuteReader()
                    If reader.Read Then
                        Return FVS(reader, "value")

                    End If
                End Using
            End Using

            Return String.Empty
        Catch ex As Exception
            GenericException(ex, Le("IADD:232"), ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns every value of the given type for this customer. After an error, the values read so
    ''' far are returned.
    ''' </summary>
    Private Function GetMailingInfoList(ByRef envDB As DBOLE, ByVal type As String) As String()
        Dim result As New List(Of String)
        Try
            Using cmd As New OleDb.OleDbCommand
                cmd.Connection = envDB.connection
                cmd.CommandText = "Select [value] from wlcustomerlistmailinginfo WHERE TYPE='" & type & "' and wlcustomerid=" & jsonCustomer.wlcustomerid

                Using reader = cmd.ExecuteReader()
                    Do While reader.Read()
                        result.Add(FVS(reader, "value"))
                    Loop
                End Using
            End Using

        Catch ex As Exception
            GenericException(ex, Le("iADD:2322"), ex.Message)
        End Try

        Return result.ToArray()
    End Function

    ''' <summary>
    ''' The first full record of the type for this customer, or Nothing when none is cached.
    ''' </summary>
    Private Function GetMailingInfoRecordSingleValue(ByVal type As String) As JSONCustomerMailingInfo
        Dim c() = QueryMailingInfoRecord("Select * from wlcustomerlistmailinginfo WHERE TYPE='" & type & "' and wlcustomerid=" & jsonCustomer.wlcustomerid)

        If c.Length() = 0 Then Return Nothing
        Return c(0)
    End Function

    ''' <summary>
    ''' The value is bound to the single "?" placeholder as a parameter. Type and customer id are
    ''' written into the SQL text.
    ''' </summary>
    Private Function GetMailingInfoRecord(ByVal type As String, ByVal val As String) As JSONCustomerMailingInfo
        Dim c() = QueryMailingInfoRecord("Select * from wlcustomerlistmailinginfo WHERE TYPE='" & type & "' and wlcustomerid=" & jsonCustomer.wlcustomerid & " and value=?", val)

        If c.Length() = 0 Then Return Nothing
        Return c(0)
    End Function

    ''' <summary>
    ''' Looks up one cached row by its id, whatever its customer.
    ''' </summary>
    Private Function GetMailingInfoRecordByID(ByVal ID As String) As JSONCustomerMailingInfo
        Dim c() = QueryMailingInfoRecord("Select * from wlcustomerlistmailinginfo WHERE ID=?", ID)

        If c.Length() = 0 Then Return Nothing
        Return c(0)
    End Function

    ''' <summary>
    ''' Opens its own read-only connection, so it can run without an open database. It returns the
    ''' rows it read, and an error leaves a partial or empty array after being reported.
    ''' </summary>
    Private Shared Function QueryMailingInfoRecord(sql As String, ParamArray values() As Object) As JSONCustomerMailingInfo()
        Dim result As New List(Of JSONCustomerMailingInfo)
        Dim customerInfo As JSONCustomerMailingInfo
        Dim db As DBOLE = Nothing
        Try
            db = New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            Using cmd As New OleDb.OleDbCommand
                cmd.Connection = db.connection
                cmd.CommandText = sql
                ' OleDb binds each value to the next "?" in the SQL, in order, so values must
                ' follow the placeholders' order.
                For Each value As Object In values
                    cmd.Parameters.AddWithValue("?", value)
                Next

                Using reader = cmd.ExecuteReader()
                    Do While reader.Read()
                        customerInfo = New JSONCustomerMailingInfo
                        customerInfo.id = FVI(reader, "id")
                        customerInfo.issuefrequency = FVS(reader, "issuefrequency")
                        customerInfo.pubtitle = FVS(reader, "pubtitle")
                        customerInfo.type = FVS(reader, "type")
                        customerInfo.value = FVS(reader, "value")
                        customerInfo.updatedate = FVS(reader, "updatedate")
                        customerInfo.wlcustomerid = FVI(reader, "wlcustomerid")

                        result.Add(customerInfo)
                    Loop
                End Using

            End Using

        Catch ex As Exception
            GenericException(ex, Le("iADD:2323"), ex.Message, "iAddress™")
        Finally
            If db IsNot Nothing Then db.Close()
        End Try

        Return result.ToArray()

    End Function

    ''' <summary>
    ''' Publications of every customer, not only the one this object holds.
    ''' </summary>
    Public Shared Function GetAllUSPSPublications() As JSONCustomerMailingInfo()
        Return (QueryMailingInfoRecord("Select * from wlcustomerlistmailinginfo WHERE TYPE='" & USTYPE_PUBNUMBER & "'"))
    End Function

#End Region

    ''' <summary>
    ''' A permit number and ZIP pair, stored and exchanged as "number-zip". Equality compares both
    ''' parts ignoring case, and the lists' Contains and IndexOf use that test.
    ''' </summary>
    <Serializable()>
    Public Class USPermitInfo

        Implements IEquatable(Of USPermitInfo)

        Public Property PermitNumber() As String

        Public Property PermitZip() As String

        Public Sub New()
            Me.New(String.Empty, String.Empty)
        End Sub
        ''' <summary>
        ''' Parses "number-zip". Input that does not split into exactly two parts gives an empty
        ''' permit.
        ''' </summary>
        Public Sub New(ByVal StringList As String)
            FromString(StringList)
        End Sub
        Public Sub New(ByVal PermitNumber As String, ByVal PermitZip As String)
            Me.PermitNumber = PermitNumber
            Me.PermitZip = PermitZip
        End Sub
        ''' <summary>
        ''' An empty permit gives "-", which FromString reads back as two empty parts. A number or
        ''' ZIP that itself contains a hyphen does not come back as the same pair.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.PermitNumber & _
                    "-" & Me.PermitZip
        End Function

        ''' <summary>
        ''' Needs exactly one hyphen. For example, "1234-55555" sets both parts, and "1234" clears
        ''' both.
        ''' </summary>
        Public Sub FromString(ByVal StringList As String)
            Dim parts As String() = StringList.Split("-")
            ' Both parts are cleared when the split does not give two parts, so no value from
            ' before the call remains.
            If parts.Length = 2 Then
                Me.PermitNumber = parts(0)
                Me.PermitZip = parts(1)
            Else
                Me.PermitNumber = String.Empty
                Me.PermitZip = String.Empty
            End If
        End Sub

        ''' <summary>
        ''' The = operator here follows Option Compare Text, so "a12" and "A12" are equal numbers.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As USPermitInfo) As Boolean Implements IEquatable(Of USPermitInfo).Equals
            Return Me.PermitNumber = other.PermitNumber AndAlso Me.PermitZip = other.PermitZip
        End Function

        ''' <summary>
        ''' Only objects of exactly this type can be equal.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj.GetType IsNot GetType(USPermitInfo) Then
                Return False
            End If
            Return Equals(DirectCast(obj, USPermitInfo))
        End Function

        ''' <summary>
        ''' Filled needs both parts and empty needs neither, so a half-set permit is neither. For
        ''' example, number "1234" with a blank ZIP is neither, and FromXml treats it as present.
        ''' </summary>
        Public Function IsFilled() As Boolean
            Return Not String.IsNullOrWhiteSpace(Me.PermitNumber) AndAlso Not String.IsNullOrWhiteSpace(Me.PermitZip)
        End Function

        Public Function IsEmpty() As Boolean
            Return String.IsNullOrWhiteSpace(Me.PermitNumber) AndAlso String.IsNullOrWhiteSpace(Me.PermitZip)
        End Function
    End Class

    ''' <summary>
    ''' A CRID and mailer ID pair, with the same string form, equality and filled or empty rules as
    ''' USPermitInfo.
    ''' </summary>
    <Serializable()>
    Public Class USMailerIDInfo
        Implements IEquatable(Of USMailerIDInfo)

        Public Property CRID As String

        Public Property MailerID As String

        Public Sub New()
            Me.New(String.Empty, String.Empty)
        End Sub
        Public Sub New(ByVal StringList As String)
            FromString(StringList)
        End Sub

        ''' <summary>
        ''' Takes the CRID first, while ToString and FromString put the mailer ID first.
        ''' </summary>
        Public Sub New(ByVal CRID As String, ByVal MailerID As String)
            Me.CRID = CRID
            Me.MailerID = MailerID
        End Sub

        ''' <summary>
        ''' For example, mailer ID "900001" and CRID "ABC" give "900001-ABC". An empty object gives
        ''' "-".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.MailerID & _
                    "-" & Me.CRID
        End Function

        ''' <summary>
        ''' The first part becomes MailerID and the second CRID. Anything but exactly two parts
        ''' clears both.
        ''' </summary>
        Public Sub FromString(ByVal StringList As String)
            Dim parts As String() = StringList.Split("-")
            If parts.Length = 2 Then
                Me.MailerID = parts(0)
                Me.CRID = parts(1)
            Else
                Me.CRID = String.Empty
                Me.MailerID = String.Empty
            End If
        End Sub

        Public Overloads Function Equals(ByVal other As USMailerIDInfo) As Boolean Implements IEquatable(Of USMailerIDInfo).Equals
            Return Me.CRID = other.CRID AndAlso Me.MailerID = other.MailerID
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj.GetType IsNot GetType(USMailerIDInfo) Then
                Return False
            End If
            Return Equals(DirectCast(obj, USMailerIDInfo))
        End Function

        ''' <summary>
        ''' Only a fully set pair is posted by the USMailerID setter. A half-set pair is kept
        ''' locally.
        ''' </summary>
        Public Function IsFilled() As Boolean
            Return Not String.IsNullOrWhiteSpace(Me.MailerID) AndAlso Not String.IsNullOrWhiteSpace(Me.CRID)
        End Function

        Public Function IsEmpty() As Boolean
            Return String.IsNullOrWhiteSpace(Me.MailerID) AndAlso String.IsNullOrWhiteSpace(Me.CRID)
        End Function

    End Class
End Class
