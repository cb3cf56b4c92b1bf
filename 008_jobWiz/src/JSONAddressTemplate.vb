Imports System.Data.OleDb

''' <summary>
''' One saved address layout, keyed by TemplateID and owned by CustomerOwnerID. Each string property
''' holds the list column chosen for that field.
''' </summary>
<Serializable()> Public Class JSONAddressTemplate

    Public Property TemplateID As Integer
    Public Property TemplateName As String
    Public Property CustomerOwnerID As Integer
    Public Property FilesCharacterSet As String 'Append
    Public Property RemoveHeader As String      'Append
    Public Property IsMergedName As String      'Append
    Public Property IsMergedAddress As String   'Append
    Public Property FieldMapNum As Integer      'Append
    Public Property FirstName As String         'Append
    Public Property LastName As String          'Append
    Public Property Name1 As String             'Append
    Public Property Name2 As String             'Append
    Public Property Name3 As String             'Append
    Public Property Name2Merge As String        'Append
    Public Property Name3Merge As String        'Append
    Public Property Address1 As String          'Append
    Public Property Address2 As String          'Append
    Public Property Add2Merge As String         'Append
    Public Property City As String              'Append
    Public Property Province As String          'Append
    Public Property PostalCode As String        'Append
    Public Property Country As String           'Append
    Public Property BagBun As String            'Append
    Public Property DMC As String               'Append
    Public Property Zip4 As String              'Append
    Public Property ELOT As String              'Append
    Public Property WALK As String              'Append
    Public Property DeliveryPoint As String     'Append
    Public Property CarrierRoute As String      'Append
    Public Property Urbanization As String      'Append
    Public Property OnefieldCityProvPC As String        'Append
    Public Property OneFieldCityProv As String          'Append
    Public Property OneFieldPCList As String            'Append
    Public Property Language As String          'Append
    Public Property English As String           'Append
    Public Property French As String            'Append
    Public Property FirmCount As String         'Append
    Public Property OrigFirmName As String      'Append
    Public Property FirmName As String          'Append
    Public Property Weight As String            'Append
    Public Property Thickness As String         'Append
    Public Property WhichCountry As String      'Append
    Public Property WlloginID As Integer
    Public Property Modified As Date

    ''' <summary>
    ''' Parameterless constructor leaves every property at Nothing or 0, so a template can be built
    ''' without a database row.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' The reader must already be positioned on a row, because nothing here calls Read. It is not
    ''' advanced or closed either.
    ''' </summary>
    Sub New(ByRef reader As OleDbDataReader)
        ' Reads run top to bottom. If one throws, the later ones are skipped and the exception is
        ' passed on to the caller.
        TemplateID = FVI(reader, "TemplateID")
        TemplateName = FVS(reader, "TemplateName")
        Me.CustomerOwnerID = FVI(reader, "CustomerOwnerID")
        Me.FilesCharacterSet = FVS(reader, "FilesCharacterSet") 'Append
        Me.RemoveHeader = FVS(reader, "RemoveHeader") 'Append
        Me.IsMergedName = FVS(reader, "isMergedName") 'Append
        Me.IsMergedAddress = FVS(reader, "isMergedAddress") 'Append
        Me.FieldMapNum = FVI(reader, "fieldMapNum") 'Append
        Me.FirstName = FVS(reader, "firstName") 'Append
        Me.LastName = FVS(reader, "LastName") 'Append
        Me.Name1 = FVS(reader, "Name1") 'Append
        Me.Name2 = FVS(reader, "Name2") 'Append
        Me.Name3 = FVS(reader, "Name3") 'Append
        Me.Name2Merge = FVS(reader, "Name2Merge") 'Append
        Me.Name3Merge = FVS(reader, "Name3Merge") 'Append
        Me.Address1 = FVS(reader, "Address1") 'Append
        Me.Address2 = FVS(reader, "Address2") 'Append
        Me.Add2Merge = FVS(reader, "add2Merge") 'Append
        Me.City = FVS(reader, "City") 'Append
        Me.Province = FVS(reader, "Province") 'Append
        Me.PostalCode = FVS(reader, "PostalCode") 'Append
        Me.Country = FVS(reader, "Country") 'Append
        Me.BagBun = FVS(reader, "BagBun") 'Append
        Me.DMC = FVS(reader, "DMC") 'Append
        ' Column names do not always match property names, as with zip_4, Delivery_Point,
        ' Carrier_Route, OrigFirm_Name, Firm_Name and WEIGHT. Renaming a property leaves its
        ' column string unchanged.
        Me.Zip4 = FVS(reader, "zip_4") 'Append
        Me.ELOT = FVS(reader, "ELOT") 'Append
        Me.WALK = FVS(reader, "WALK") 'Append
        Me.DeliveryPoint = FVS(reader, "Delivery_Point") 'Append
        Me.CarrierRoute = FVS(reader, "Carrier_Route") 'Append
        Me.Urbanization = FVS(reader, "Urbanization") 'Append
        Me.OnefieldCityProvPC = FVS(reader, "OneFieldCityProvPC") 'Append
        Me.OneFieldCityProv = FVS(reader, "OneFieldCityProv") 'Append
        Me.OneFieldPCList = FVS(reader, "OneFieldPCList") 'Append
        Me.Language = FVS(reader, "Language") 'Append
        Me.English = FVS(reader, "English") 'Append
        Me.French = FVS(reader, "French") 'Append
        Me.FirmCount = FVS(reader, "FirmCount") 'Append
        Me.OrigFirmName = FVS(reader, "OrigFirm_Name") 'Append
        Me.FirmName = FVS(reader, "Firm_Name") 'Append
        Me.Weight = FVS(reader, "WEIGHT") 'Append
        Me.Thickness = FVS(reader, "THICKNESS") 'Append
        Me.WhichCountry = FVS(reader, "WhichCountry") 'Append
        Me.WlloginID = FVI(reader, "wlloginID")
        Me.Modified = FVDate(reader, "modified")
    End Sub

    Public Overrides Function ToString() As String
        ' Whitespace-only names count as blank, so wherever ToString is shown, such as a Windows
        ' Forms list, a template never appears as an empty entry.
        If String.IsNullOrWhiteSpace(TemplateName) Then
            Return Lt("Blank Address Template Name")
        Else
            Return TemplateName
        End If
    End Function

End Class
