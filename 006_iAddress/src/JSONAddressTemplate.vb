' Maps one row of an OLE DB query result onto a serializable address-template object that holds a
' template's field mapping and formatting settings. The reader constructor copies each column into
' its property in a fixed order. Integer columns go through FVI, text columns through FVS and the
' timestamp through FVDate. ToString gives a display name, with a fallback when the name is blank.
#Region "Imports"
Imports System.Data.OleDb
#End Region

''' <summary>
''' Marked Serializable so instances can pass through the runtime's serializers. Every property type
''' here (Integer, String, Date) is itself serializable, and any added property must keep that true.
''' </summary>
<Serializable()> Public Class JSONAddressTemplate

#Region "Properties"

    Public Property TemplateID As Integer

    Public Property TemplateName As String

    Public Property CustomerOwnerID As Integer

    Public Property FilesCharacterSet As String

    ''' <summary>
    ''' This setting is typed String rather than Boolean, as are IsMergedName and IsMergedAddress,
    ''' so code that tests it must compare text.
    ''' </summary>
    Public Property RemoveHeader As String

    Public Property IsMergedName As String

    Public Property IsMergedAddress As String

    Public Property FieldMapNum As Integer

    Public Property FirstName As String

    Public Property LastName As String

    Public Property Name1 As String

    Public Property Name2 As String

    Public Property Name3 As String

    Public Property Name2Merge As String

    Public Property Name3Merge As String

    Public Property Address1 As String

    Public Property Address2 As String

    Public Property Add2Merge As String

    Public Property City As String

    Public Property Province As String

    Public Property PostalCode As String

    Public Property Country As String

    Public Property BagBun As String

    Public Property DMC As String

    Public Property Zip4 As String

    Public Property ELOT As String

    Public Property WALK As String

    Public Property DeliveryPoint As String

    Public Property CarrierRoute As String
    Public Property Urbanization As String
    Public Property OnefieldCityProvPC As String
    Public Property OneFieldCityProv As String
    Public Property OneFieldPCList As String
    Public Property Language As String

    Public Property English As String
    Public Property French As String

    Public Property FirmCount As String
    Public Property OrigFirmName As String
    Public Property FirmName As String
    Public Property Weight As String
    Public Property Thickness As String
    Public Property WhichCountry As String

    Public Property WlloginID As Integer

    Public Property Modified As Date

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every property at its default (0, Nothing, or Date's zero value for Modified), for
    ''' callers that fill the properties themselves.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub
    ''' <summary>
    ''' Reads the reader's current row. The caller must already have called Read so the reader sits
    ''' on a row, because this constructor never advances it.
    ''' </summary>
    Public Sub New(ByRef reader As OleDbDataReader)
        ' Any exception is caught and dropped, and the assignments run top to bottom. A failure at
        ' one column therefore leaves the properties above it set and those below it at their
        ' defaults. For example, a failure at City leaves Province through Modified unset, with
        ' Modified at Date's zero value.
        Try
            TemplateID = FVI(reader, "TemplateID")
            TemplateName = FVS(reader, "TemplateName")
            CustomerOwnerID = FVI(reader, "CustomerOwnerID")
            FilesCharacterSet = FVS(reader, "FilesCharacterSet")
            RemoveHeader = FVS(reader, "RemoveHeader")
            IsMergedName = FVS(reader, "isMergedName")
            IsMergedAddress = FVS(reader, "isMergedAddress")
            FieldMapNum = FVI(reader, "fieldMapNum")
            FirstName = FVS(reader, "firstName")
            LastName = FVS(reader, "LastName")
            Name1 = FVS(reader, "Name1")
            Name2 = FVS(reader, "Name2")
            Name3 = FVS(reader, "Name3")
            Name2Merge = FVS(reader, "Name2Merge")
            Name3Merge = FVS(reader, "Name3Merge")
            Address1 = FVS(reader, "Address1")
            Address2 = FVS(reader, "Address2")
            Add2Merge = FVS(reader, "add2Merge")
            City = FVS(reader, "City")
            Province = FVS(reader, "Province")
            PostalCode = FVS(reader, "PostalCode")
            Country = FVS(reader, "Country")
            BagBun = FVS(reader, "BagBun")
            DMC = FVS(reader, "DMC")
            ' Column names do not always match property names. zip_4, Delivery_Point,
            ' Carrier_Route, OrigFirm_Name and Firm_Name carry underscores, so renaming a property
            ' must not change its string argument.
            Zip4 = FVS(reader, "zip_4")
            ELOT = FVS(reader, "ELOT")
            WALK = FVS(reader, "WALK")
            DeliveryPoint = FVS(reader, "Delivery_Point")
            CarrierRoute = FVS(reader, "Carrier_Route")
            Urbanization = FVS(reader, "Urbanization")
            OnefieldCityProvPC = FVS(reader, "OneFieldCityProvPC")
            OneFieldCityProv = FVS(reader, "OneFieldCityProv")
            OneFieldPCList = FVS(reader, "OneFieldPCList")
            Language = FVS(reader, "Language")
            English = FVS(reader, "English")
            French = FVS(reader, "French")
            FirmCount = FVS(reader, "FirmCount")
            OrigFirmName = FVS(reader, "OrigFirm_Name")
            FirmName = FVS(reader, "Firm_Name")
            Weight = FVS(reader, "WEIGHT")
            Thickness = FVS(reader, "THICKNESS")
            WhichCountry = FVS(reader, "WhichCountry")
            WlloginID = FVI(reader, "wlloginID")
            Modified = FVDate(reader, "modified")
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "ToStringOverrides"

    ''' <summary>
    ''' A name that is Nothing, empty or whitespace only, such as "  ", returns the result of Lt on
    ''' a fixed label. Any other name, such as "Standard", is returned unchanged.
    ''' </summary>
    Public Overrides Function ToString() As String
        If String.IsNullOrWhiteSpace(TemplateName) Then
            Return (Lt("Blank Address Template Name"))
        Else
            Return TemplateName
        End If
    End Function

#End Region
End Class
