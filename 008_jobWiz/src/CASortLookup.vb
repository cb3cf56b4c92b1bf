' Builds tagged request strings for the CanlcpCLI.Canlcp component and turns its text replies into
' a list of deposit offices or a yes/no check on an office, outlet or postal code. Each method
' gets the data folder from modDatabase.GetAnyDMDDBPath for the mailing date, creates a new
' Canlcp, calls doExecute once and converts the reply. The ACTION number, 1 to 4, selects the
' query. Only GetOfficeList falls back to the general data path when dmdDO.fsc is missing. No
' state is kept between calls.
Option Strict Off
Option Explicit On

Imports System.IO

Friend Class CASortLookup

    ''' <summary>
    ''' Parses the reply as records separated by "|" and fields separated by "+". For example,
    ''' "A+B+C+D+E+F+1+0" gives one office with site F, shortLong read from "1" and oversize read
    ''' from "0".
    ''' </summary>
    Function GetOfficeList(prov As String, city As String, _
                           Machineable As Short, mailingDate As DateTime) As List(Of DepositOffice)
        Dim offices As New List(Of DepositOffice)
        Dim argvalueList() As String
        Dim valueList() As String
        Dim numberofOffices As Short
        Dim CanlcpRequest As String
        Dim Result As String
        Dim dmdPath As String
        Dim validateCanlcp As CanlcpCLI.Canlcp

        dmdPath = modDatabase.GetAnyDMDDBPath(mailingDate)
        ' The file name is appended straight onto the dated path, so this check only finds the
        ' file when that path already ends in a separator. The fallback is taken only when
        ' dmdDO.fsc exists under GetDataPath; otherwise the dated path is sent even if the file is
        ' absent.
        If Not File.Exists(dmdPath & "dmdDO.fsc") Then
            If File.Exists(AddDirSep(GetDataPath()) & "dmdDO.fsc") Then
                dmdPath = AddDirSep(GetDataPath())
            End If
        End If

        ' Province and city are placed between the tags exactly as given, with no escaping.
        ' Machineable is written as its decimal number inside FILTERSIZE.
        CanlcpRequest = "<CASORT><DMDPATH>" & dmdPath & "</DMDPATH><ACTION>" & 1 & _
            "</ACTION>" & _
            "<FILTERPROV>" & prov & "</FILTERPROV>" & _
            "<FILTERCITY>" & city & "</FILTERCITY>" & _
            "<FILTERSIZE>" & Machineable & "</FILTERSIZE></CASORT>"
        validateCanlcp = New CanlcpCLI.Canlcp
        Result = validateCanlcp.doExecute(CanlcpRequest)
        argvalueList = Split(Result, "|")

        ' The loop counter is a Short, so the reply must hold no more than 32767 records.
        For numberofOffices = 0 To argvalueList.Length - 1
            valueList = Split(argvalueList(numberofOffices), "+")
            ' Records with fewer than eight fields are skipped, including the empty piece after a
            ' trailing "|". Fields past the eighth are ignored.
            If valueList.Length >= 8 Then
                offices.Add(New DepositOffice() With {.outlet = valueList(0), .address = valueList(1), _
                                                      .city = valueList(2), .prov = valueList(3), _
                                                      .pc = valueList(4), .site = valueList(5), _
                                                      .shortLong = GetAnyBoolean(valueList(6)), _
                                                      .oversize = GetAnyBoolean(valueList(7))})
            End If
        Next

        ' The list returned is never empty. An empty or unparseable reply gives a single
        ' placeholder office whose outlet and address hold the translated "Control failed to load"
        ' text.
        If offices.Count = 0 Then
            offices.Add(New DepositOffice() With {.outlet = Lt("Control failed to load"), .address = Lt("Control failed to load"), _
                                                  .city = "", .prov = "", .pc = "", .site = "", .shortLong = False, .oversize = False})
        End If
        Return offices
    End Function

    ''' <summary>
    ''' Action 2 with province, city and postal code. pc is ByRef but only read; its upper-case form
    ''' goes into the request and the caller's value is not changed.
    ''' </summary>
    Function ValidateOffice(city As String, prov As String, ByRef pc As String, mailingDate As DateTime) As Boolean
        Dim CanlcpRequest As String
        Dim Result As String = "0"
        Dim validateCanlcp As CanlcpCLI.Canlcp
        Dim validatePostalCode As Boolean

        validatePostalCode = GetAnyBoolean(Result)
        CanlcpRequest = "<CASORT><DMDPATH>" & modDatabase.GetAnyDMDDBPath(mailingDate) & "</DMDPATH><ACTION>" & 2 & _
            "</ACTION>" & _
            "<FILTERPROV>" & prov & "</FILTERPROV>" & _
            "<FILTERCITY>" & city & "</FILTERCITY>" & _
            "<FILTERPC>" & pc.ToUpper & "</FILTERPC></CASORT>"

        validateCanlcp = New CanlcpCLI.Canlcp
        Result = validateCanlcp.doExecute(CanlcpRequest)
        ' The reply is converted with GetAnyBoolean, the same helper used for the office flags.
        ' This overwrites the value taken from the "0" default before the call.
        validatePostalCode = GetAnyBoolean(Result)
        Return validatePostalCode
    End Function

    ''' <summary>
    ''' Same action 2 query as ValidateOffice, with the outlet number added in upper case.
    ''' </summary>
    Function ValidateOfficeOutlet(city As String, prov As String, ByRef pc As String, ByRef outletNumber As String, _
                                  mailingDate As DateTime) As Boolean
        Dim CanlcpRequest As String
        Dim Result As String = "0"
        Dim validateCanlcp As CanlcpCLI.Canlcp
        Dim validatePostalCode As Boolean

        validatePostalCode = GetAnyBoolean(Result)
        CanlcpRequest = "<CASORT><DMDPATH>" & modDatabase.GetAnyDMDDBPath(mailingDate) & "</DMDPATH><ACTION>" & 2 & _
            "</ACTION>" & _
            "<FILTERPROV>" & prov & "</FILTERPROV>" & _
            "<FILTERCITY>" & city & "</FILTERCITY>" & _
            "<FILTERPC>" & pc.ToUpper & "</FILTERPC><FILTEROUTLETNUMBER>" & outletNumber.ToUpper & "</FILTEROUTLETNUMBER></CASORT>"

        validateCanlcp = New CanlcpCLI.Canlcp
        Result = validateCanlcp.doExecute(CanlcpRequest)
        validatePostalCode = GetAnyBoolean(Result)
        Return validatePostalCode
    End Function

    ''' <summary>
    ''' Action 3 filters on the postal code alone, with no province or city.
    ''' </summary>
    Function ValidatePubOffice(pc As String, mailingDate As DateTime) As Boolean
        Dim CanlcpRequest As String
        Dim Result As String = "0"
        Dim validateCanlcp As CanlcpCLI.Canlcp
        Dim validatePostalCode As Boolean

        validatePostalCode = GetAnyBoolean(Result)
        CanlcpRequest = "<CASORT><DMDPATH>" & modDatabase.GetAnyDMDDBPath(mailingDate) & "</DMDPATH><ACTION>" & _
            3 & "</ACTION>" & _
            "<FILTERPC>" & pc.ToUpper & "</FILTERPC></CASORT>"

        validateCanlcp = New CanlcpCLI.Canlcp
        Result = validateCanlcp.doExecute(CanlcpRequest)
        ' Any reply other than exactly "NONE" counts as valid, and that includes an empty string.
        validatePostalCode = If(Result = "NONE", False, True)
        Return validatePostalCode
    End Function

    ''' <summary>
    ''' Action 4 adds the mail size to the action 2 filters. The Short is written into MAILSIZE as a
    ''' decimal number.
    ''' </summary>
    Function ValidateMachineableOfficeDepList(city As String, prov As String, ByRef pc As String, _
                                              ByRef outletNumber As String, mailSize As Short, mailingDate As DateTime) As Boolean
        Dim CanlcpRequest As String
        Dim Result As String = "0"
        Dim validateCanlcp As CanlcpCLI.Canlcp
        Dim validatePostalCode As Boolean

        validatePostalCode = GetAnyBoolean(Result)
        CanlcpRequest = "<CASORT><DMDPATH>" & modDatabase.GetAnyDMDDBPath(mailingDate) & "</DMDPATH><ACTION>" & 4 & _
            "</ACTION>" & _
            "<FILTERPROV>" & prov & "</FILTERPROV>" & _
            "<FILTERCITY>" & city & "</FILTERCITY>" & _
            "<FILTERPC>" & pc.ToUpper & "</FILTERPC><FILTEROUTLETNUMBER>" & outletNumber.ToUpper & _
            "</FILTEROUTLETNUMBER>" & "<MAILSIZE>" & mailSize & "</MAILSIZE>" & _
            "</CASORT>"
        'validate that there exists an office
        validateCanlcp = New CanlcpCLI.Canlcp
        Result = validateCanlcp.doExecute(CanlcpRequest)
        validatePostalCode = GetAnyBoolean(Result)
        Return validatePostalCode
    End Function

End Class
