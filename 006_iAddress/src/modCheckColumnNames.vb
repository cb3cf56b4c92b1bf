' Sorts column names into fixed groups such as address, component, sort, control, original-value,
' geocode and move-update columns, each answered by a Boolean predicate. Most predicates first
' normalise the name by upper-casing it, removing square brackets and trimming, then match it
' against a literal list in a Select Case. Option Compare Text makes those string matches ignore
' case, so list entries written in mixed case still match the upper-cased name. IsFieldiAddress
' and IsFieldiAddressSort combine several predicates with OrElse and stop at the first group that
' claims the name. No state is kept between calls.
Option Compare Text

Module modCheckColumnNames
    Public Function IsFieldiAddressInternal([field] As String) As Boolean
        ' Normalisation turns " [Sort_Number] " into "SORT_NUMBER"; a Nothing field throws here
        ' because ToUpper is called on it.
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "IADDRESSID", "ID", "US_WEIGHT_OZ", "US_THICKNESS_IN", "CA_WEIGHT_G", "CA_THICKNESS_MM", "SORTNUMBER", "CONTAINERSORTNUMBER", "BUNDLESORTNUMBER"
                Return True
            Case "FLGFIRMINDEX", "FLGFIRMCOUNT"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldDBaseZeros([field] As String) As Boolean
        'ok this is a strange one
        'zero's and nulls are the same in dBases
        'so, if you're going to load those fields with no values
        '   then they're the same thing
        'but it's good for bundlenum, listorder, tray etc
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        ' Only these three names qualify; "[Tray_Num]" normalises to TRAY_NUM and returns True,
        ' while TRAY_NUM_ does not.
        Return field = "LISTORDER" Or field = "TRAY_NUM" Or field = "BUNDLENUM"
    End Function

    Public Function IsFieldiAddressControlColumnCan([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", "SORTEDID", "BUN", "BAG", "ADDTYPE", "BUNTYPE", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "VALID", "USER_LANG", "CORRECT", "CORRECT_TEXT", "IADDSTATUS", "RDF", "PALLET", "ISCOMMON", "PUBLEVEL", "PRICE", "RESBUS"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' isMachineable is passed ByRef but only read here; it decides whether BARCODE counts as a
    ''' sort column.
    ''' </summary>
    Public Function IsFieldiAddressSortCan([field] As String, ByRef isMachineable As Boolean) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            ' Entries such as "BundleNum_" still match the upper-cased field because Option
            ' Compare Text makes Select Case ignore case; the underscore-suffixed names are
            ' separate from LISTORDER, BUNDLENUM and TRAY_NUM.
            Case "BAGBUN", "DMC", "PUBLEVEL", "LISTORDER", "OEL", "BREAKS", "LISTORDER_", "BundleNum_", "Tray_Num_"
                Return True
            Case "BARCODE"
                ' When isMachineable is False this case returns nothing, leaves the Select and
                ' falls through to the final Return False.
                If isMachineable <> False Then Return True
            Case Else
                Return False
        End Select
        Return False
    End Function

    Public Function IsFieldiAddressMoveUpdate([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "MVUP_CODES"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldiAddressCMACA([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "DNM_CODES", "CMA_CODES"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldiAddressNCOACA([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "NCOA"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldiAddressOrig([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "ORIGFIRM_NAME", "ORIGFNAM", "ORIGLNAM", "ORIGNAME1", "ORIGNAME2", "ORIGNAME3", "ORIGADD", "ORIGADD2",
                    "ORIGCITY", "ORIGPROV", "ORIGSTATE", "ORIGPC", "ORIGZIP", "ORIGUSER_LANG", "ORIGCOUNTRY", "ORIGURBANIZATION"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Scans a list written as bracketed names, for example "[Tray] [Pallet]": the first pass cuts
    ''' "[Tray" at the "]" in position 6, leaving " [Pallet]", and compares "Tray"; the second cuts
    ''' " [Pallet" and compares "Pallet".
    ''' </summary>
    Public Function IsFieldSelectedExtraControl([field] As String, [extrafields] As String) As Boolean
        Dim pos As Integer
        Dim temp As String = extrafields
        Dim value As String

        Do Until temp = ""
            pos = InStr(temp, "]")
            ' The loop ends when no "]" remains, so text after the last closing bracket is never
            ' compared.
            If pos = 0 Then GoTo done
            value = Mid(temp, 1, pos - 1)
            temp = Mid(temp, pos + 1)
            ' If a segment has no "[", pos is 0 and Mid from position 1 compares the whole trimmed
            ' segment.
            pos = InStr(value, "[")
            ' Unlike the other predicates, the field itself is only upper-cased, not trimmed or
            ' stripped of brackets, so "[Tray]" or " Tray" will not match an entry "Tray".
            If UCase(Trim(Mid(value, pos + 1))) = UCase([field]) Then Return True
        Loop
done:
        Return False
    End Function

    Public Function IsFieldCorrected([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "VALID", "CORRECT", "CORRECT_TEXT", "IADDSTATUS"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldAddress([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "FIRM_NAME", "URBANIZATION", "ADD", "ADD2", "CITY", "PROV", "STATE", "PC", "ZIP", "COUNTRY", "USER_LANG",
                        "NAME1", "NAME2", "NAME3", "FNAM", "LNAM"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldAddressNoName([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "FIRM_NAME", "URBANIZATION", "ADD", "ADD2", "CITY", "PROV", "STATE", "PC", "ZIP", "COUNTRY"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldiAddressControlColumnUS([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "LACS", "ELOT", "WALK", "RESBUS", "FIRM_NAME", "DPV", "URBANIZATION", "GROUP_PACK_ID_ANS", "JOBDETAILSID", "CONT_TRAY_GROUP_ID_ANS", "LABEL_LIST_ZIP", "LABEL_LIST_LINE1", "PRICE", "ZONE", "RECORDTYPE", "RATE_CODE", "RATE_CODE_ENTRY_POINT", "DEFAULT", "QUALID", "SUITELINK", "COUNTY_CODE", "PIECE_PRICE", "POUND_PRICE"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldiAddressSortUS([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "BAGBUN", "BARCODE", "USPS_IMB_SERIAL", "KEYLINE", "ZIP_9", "ZIP_4", "DELIVERY_POINT", "CARRIER_ROUTE", "OEL", "RATE_LEVEL", "PALLET", "BUNDLENUM", "TRAY_NUM", "LISTORDER"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldStatusComment([field] As String) As Boolean
        ' Compares the raw name without bracket removal or trimming, so only STATUS or COMMENT in
        ' any case match; "[Status]" returns False.
        If "STATUS" = field.ToUpper OrElse "COMMENT" = field.ToUpper Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsFieldComponent([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "STREETNUMBER", "STREETNAME", "STREETTYPE", "STREETDIR", "SUITE", "POBOXNUMBER", "POBOXTYPE", "RRNUMBER", "ADD_EXTRA"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldGeoCode([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "FLG_GEOLAT", "FLG_GEOLONG", "FLG_NEARESTPC", "FLG_DISTANCE", "FLG_TIMEZONE"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsFieldDemographicsColumn([field] As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            ' The mixed-case literals still match the upper-cased field because Option Compare
            ' Text makes the Select Case comparison ignore case.
            Case "DemographicsMatchAverage", "DemographicsCategory" & Le("1"), "DemographicsCategory" & Le("2"), "DemographicsCategory" & Le("3")
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The result is True if any group claims the name; OrElse evaluates the groups in this order
    ''' and stops at the first hit. BARCODE is True here even with isMachineable False, because
    ''' IsFieldiAddressSortUS lists it unconditionally after IsFieldiAddressSortCan declines it.
    ''' </summary>
    Public Function IsFieldiAddress([field] As String, ByRef isMachineable As Boolean) As Boolean
        Return IsFieldiAddressControlColumnUS([field]) OrElse
            IsFieldiAddressControlColumnCan([field]) OrElse
            IsFieldAddress([field]) OrElse
            IsFieldComponent([field]) OrElse
            IsFieldiAddressOrig([field]) OrElse
            IsFieldCorrected([field]) OrElse
            IsFieldStatusComment([field]) OrElse
            IsFieldiAddressSortCan([field], isMachineable) OrElse
            IsFieldiAddressSortUS([field]) OrElse
            IsFieldiAddressInternal([field]) OrElse
            IsFieldGeoCode([field]) OrElse
            IsFieldiAddressCMACA([field]) OrElse
            IsFieldiAddressNCOACA([field]) OrElse
            IsFieldiAddressMoveUpdate([field]) OrElse
            IsFieldDemographicsColumn([field])


    End Function

    ''' <summary>
    ''' Narrower test covering only the US and Canadian control and sort groups; as in
    ''' IsFieldiAddress, BARCODE still returns True through IsFieldiAddressSortUS whatever
    ''' isMachineable holds.
    ''' </summary>
    Public Function IsFieldiAddressSort([field] As String, ByRef isMachineable As Boolean) As Boolean
        Return IsFieldiAddressControlColumnUS([field]) OrElse
            IsFieldiAddressControlColumnCan([field]) OrElse
            IsFieldiAddressSortCan([field], isMachineable) OrElse
            IsFieldiAddressSortUS([field])

    End Function

End Module
