' Looks up and validates postal deposit offices by sending CASORT command strings to a Canlcp
' object and reading its string reply. Each command holds a data path chosen from the mailing
' date, an ACTION code and filter fields. Action 1 returns a pipe-separated list of plus-separated
' records, which become DepositOffice objects. Actions 2, 3 and 4 return one value that is read as
' a yes or no. Each method creates its own Canlcp, runs one command and drops the reference, so
' calls share no state and need no order.
Option Compare Text

Imports CanlcpCLI

Class CASortLookup

    Public Function GetOfficeList(prov As String, city As String, Machineable As Short, mailingDate As Date) As List(Of DepositOffice)

        'date selection in maintanence view parameters 
        Dim depositList As New List(Of DepositOffice)

        Dim aRet As String
        Dim d() As String
        Dim dd() As String
        Dim dCnt As Short
        Dim pstCanlcp As Canlcp
        Dim commandXML As String
        ' The path comes from the mailing date. If dmdDO.fsc is not in that folder but is in the
        ' data folder, the data folder is used instead. If neither has the file, the date path is
        ' kept.
        Dim dmdPath As String = GetAnyDMDDBPath(mailingDate)
        If Not System.IO.File.Exists(dmdPath & "dmdDO.fsc") Then
            If System.IO.File.Exists(AddDirSep(GetDataPath) & "dmdDO.fsc") Then
                dmdPath = AddDirSep(GetDataPath)
            End If
        End If
        ' Machineable is written as its number. The mailing date affects only which data folder is
        ' used.
        commandXML = "<CASORT><DMDPATH>" & dmdPath & "</DMDPATH><ACTION>" & "1" & "</ACTION><FILTERPROV>" & prov & "</FILTERPROV><FILTERCITY>" & city & "</FILTERCITY><FILTERSIZE>" & Machineable & "</FILTERSIZE>" & "</CASORT>"
        pstCanlcp = New Canlcp
        aRet = pstCanlcp.doExecute(commandXML)
        pstCanlcp = Nothing

        '-- Changes 'prov + "+" + city + "+" + pc' to 'outletnumber + "+" + outletname + "region code" + jurisdiction_code + pc'

        d = Split(aRet, "|")
        If d.Length - 1 >= 0 Then
            For dCnt = 0 To d.Length - 1
                ' Split returns at least one element, so an empty reply gives one empty record,
                ' which the length check below skips.
                dd = Split(d(dCnt), "+")
                'dd(0)=outlet_number
                'dd(1)=outlet_name
                'dd(2)=region_code
                'dd(3)=jurisdiction_code
                'dd(4)=pc
                'dd(5)=site code
                'dd(6)=is_Long_Programming
                'dd(7)=canPostOversizeMail_flag
                If dd.Length >= 8 Then
                    ' Records with fewer than eight fields are dropped, and fields past the eighth
                    ' are ignored. For example, a reply "A+B+C+D+E+F+1+0|X+Y" yields one office
                    ' and skips "X+Y".
                    depositList.Add(
                    New DepositOffice With {.outlet = dd(0), .address = dd(1), .city = dd(2), .prov = dd(3), .pc = dd(4), .site = dd(5), .shortLong = GetAnyBoolean(dd(6)), .oversize = GetAnyBoolean(dd(7))}
                    )
                End If
            Next
        End If
        If (depositList.Count) = 0 Then
            ' A placeholder with localized text in outlet and address is added, so callers always
            ' receive at least one item, even when the lookup fails or returns nothing.
            depositList.Add(New DepositOffice With {.outlet = Lt("Control failed to load"), .address = Lt("Control failed to load"), .city = "", .prov = "", .pc = "", .site = "", .shortLong = False, .oversize = False})
        End If
        Return depositList
    End Function

    Public Function ValidateOffice(city As String, prov As String, ByRef pc As String, mailingDate As Date) As Boolean
        Dim obtained As Boolean = GetAnyBoolean("0")
        Dim pstCanlcp As Canlcp
        Dim commandXML As String
        ' Only the postal code is upper-cased, and city and province are sent as given. pc is
        ' ByRef but is never reassigned here.
        commandXML = "<CASORT><DMDPATH>" & GetAnyDMDDBPath(mailingDate) & "</DMDPATH><ACTION>" & "2" & "</ACTION><FILTERPROV>" & prov & "</FILTERPROV><FILTERCITY>" & city & "</FILTERCITY><FILTERPC>" & pc.ToUpper & "</FILTERPC>" & "</CASORT>"
        pstCanlcp = New Canlcp
        obtained = GetAnyBoolean(pstCanlcp.doExecute(commandXML))
        pstCanlcp = Nothing
        Return obtained
    End Function

    Public Function ValidateOfficeOutlet(city As String, prov As String, ByRef pc As String, ByRef outletNumber As String, mailingDate As Date) As Boolean
        Dim obtained As Boolean = GetAnyBoolean("0")
        Dim pstCanlcp As Canlcp
        Dim commandXML As String
        ' Uses the same action 2 as ValidateOffice, with an extra outlet-number filter that is
        ' also upper-cased.
        commandXML = "<CASORT><DMDPATH>" & GetAnyDMDDBPath(mailingDate) & "</DMDPATH><ACTION>" & "2" & "</ACTION><FILTERPROV>" & prov & "</FILTERPROV><FILTERCITY>" & city & "</FILTERCITY><FILTERPC>" & pc.ToUpper & "</FILTERPC><FILTEROUTLETNUMBER>" & outletNumber.ToUpper & "</FILTEROUTLETNUMBER>" & "</CASORT>"
        pstCanlcp = New Canlcp
        obtained = GetAnyBoolean(pstCanlcp.doExecute(commandXML))
        pstCanlcp = Nothing
        Return obtained
    End Function

    Public Function ValidatePubOffice(pc As String, mailingDate As Date) As Boolean
        Dim obtained As Boolean = GetAnyBoolean("0")
        Dim pstCanlcp As Canlcp
        Dim commandXML As String

        commandXML = "<CASORT><DMDPATH>" & GetAnyDMDDBPath(mailingDate) & "</DMDPATH><ACTION>" & "3" & "</ACTION><FILTERPC>" & pc.ToUpper & "</FILTERPC>" & "</CASORT>"
        pstCanlcp = New Canlcp
        ' Any reply other than NONE counts as found, including an empty reply. Because of Option
        ' Compare Text, a reply of "none" in any letter case also counts as not found.
        obtained = ("NONE" <> pstCanlcp.doExecute(commandXML))
        pstCanlcp = Nothing
        Return obtained
    End Function

    Public Function ValidateMachineableOfficeDepList(city As String, prov As String, ByRef pc As String, ByRef outletNumber As String, mailSize As Short, mailingDate As Date) As Boolean
        Dim obtained As Boolean = GetAnyBoolean("0")
        Dim pstCanlcp As Canlcp
        Dim commandXML As String

        ' Action 4 adds the mail size to the action 2 filters.
        commandXML = "<CASORT><DMDPATH>" & GetAnyDMDDBPath(mailingDate) & "</DMDPATH><ACTION>" & "4" & "</ACTION><FILTERPROV>" & prov & "</FILTERPROV><FILTERCITY>" & city & "</FILTERCITY><FILTERPC>" & pc.ToUpper & "</FILTERPC><FILTEROUTLETNUMBER>" & outletNumber.ToUpper & "</FILTEROUTLETNUMBER><MAILSIZE>" & mailSize & "</MAILSIZE>" & "</CASORT>"
        pstCanlcp = New Canlcp
        obtained = GetAnyBoolean(pstCanlcp.doExecute(commandXML))
        pstCanlcp = Nothing
        Return obtained
    End Function

End Class
