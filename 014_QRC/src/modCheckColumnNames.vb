''' <summary>
''' Classifies a column name by checking it against fixed lists of known column names, with one
''' predicate for each group. Most predicates first remove every square bracket, trim spaces and
''' upper-case the name, so "[zip] " and "ZIP" match alike. IsFieldiAddress and IsFieldiAddressSort
''' combine the group predicates into broader tests. The isMachineable flag is passed down to
''' IsFieldiAddressSortCan. IsFieldSelectedExtraControl differs from the rest: it scans a string of
''' bracketed names rather than a fixed list.
''' </summary>
Module modCheckColumnNames

    Function IsFieldiAddressInternal(field As String) As Boolean
        ' Every predicate that normalizes uses this same chain. Replace removes all brackets,
        ' including any inside the name. A Nothing argument fails here with a
        ' NullReferenceException rather than returning False.
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim

        Select Case field
            Case "IADDRESSID", "ID", "US_WEIGHT_OZ", "US_THICKNESS_IN", "CA_WEIGHT_G", "CA_THICKNESS_MM",
                 "SORTNUMBER", "CONTAINERSORTNUMBER", "BUNDLESORTNUMBER", "FLGFIRMINDEX", "FLGFIRMCOUNT"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldDBaseZeros(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim

        Dim tmpField As String = field
        ' Or does not short-circuit, so all three comparisons run; tmpField holds the same
        ' normalized value as field.
        Return field = "LISTORDER" Or tmpField = "TRAY_NUM" Or tmpField = "BUNDLENUM"
    End Function

    Function IsFieldiAddressControlColumnCan(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Dim tmpField As String = field
        Select Case field
            Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", "SORTEDID", "BUN", "BAG", "ADDTYPE", "BUNTYPE", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "VALID", "USER_LANG",
                "CORRECT", "CORRECT_TEXT", "IADDSTATUS", "RDF", "PALLET", "ISCOMMON", "PUBLEVEL", "PRICE", "RESBUS"
                Return True
        End Select

        Return False
    End Function

    Function IsFieldiAddressSortCan(field As String, ByRef isMachineable As Boolean) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Dim tmpField As String = field
        Select Case field
            ' The names ending in an underscore are separate entries from LISTORDER, BUNDLENUM and
            ' TRAY_NUM, so both spellings count as sort columns here.
            Case "BAGBUN", "DMC", "PUBLEVEL", "LISTORDER", "OEL", "BREAKS", "LISTORDER_", "BUNDLENUM_", "TRAY_NUM_"
                Return True
            ' BARCODE belongs to this group only when the caller's isMachineable is True. The flag
            ' is read but never changed, even though it is passed by reference.
            Case "BARCODE"
                If isMachineable Then Return True
        End Select
        Return False
    End Function

    Function IsFieldiAddressMoveUpdate(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim

        Select Case field
            Case "MVUP_CODES"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldiAddressCMACA(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim

        Select Case field
            Case "DNM_CODES", "CMA_CODES"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldiAddressNCOACA(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim

        Select Case field
            Case "NCOA"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldiAddressOrig(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Dim tmpField As String = field
        Select Case field
            Case "ORIGFIRM_NAME", "ORIGFNAM", "ORIGLNAM", "ORIGNAME1", "ORIGNAME2", "ORIGNAME3", "ORIGADD", "ORIGADD2", "ORIGCITY", "ORIGPROV", "ORIGSTATE",
                 "ORIGPC", "ORIGZIP", "ORIGUSER_LANG", "ORIGCOUNTRY", "ORIGURBANIZATION"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The field argument is not trimmed or stripped of brackets, so it must be given as a bare
    ''' name. Only the name comparison ignores case.
    ''' </summary>
    Function IsFieldSelectedExtraControl(field As String, extrafields As String) As Boolean
        Dim i As Integer, tmp As String = extrafields

        Do While tmp <> ""
            ' Each pass consumes text up to and including the next "]". Text after the last "]" is
            ' never examined, and the loop ends when no "]" is left.
            i = InStr(tmp, "]")
            If i <> 0 Then
                Dim tmp1 As String = Mid(tmp, 1, i - 1)
                tmp = Mid(tmp, i + 1)
                ' When a segment has no "[", InStr returns 0 and Mid from position 1 keeps the
                ' whole segment. For example, extrafields "[A] [b]" with field "B" yields "A" and
                ' then "b", and the second one matches.
                i = InStr(tmp1, "[")
                tmp1 = Trim(Mid(tmp1, i + 1))
                If UCase(tmp1) = UCase(field) Then
                    Return True
                End If
            Else
                Exit Do
            End If
        Loop
        Return False
    End Function

    Function IsFieldCorrected(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "VALID", "CORRECT", "CORRECT_TEXT", "IADDSTATUS"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldAddress(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "FIRM_NAME", "URBANIZATION", "ADD", "ADD2", "CITY", "PROV", "STATE", "PC", "ZIP", "COUNTRY", "USER_LANG", "NAME1", "NAME2", "NAME3", "FNAM", "LNAM"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldAddressNoName(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "FIRM_NAME", "URBANIZATION", "ADD", "ADD2", "CITY", "PROV", "STATE", "PC", "ZIP", "COUNTRY"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldiAddressControlColumnUS(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Dim tmpField As String = field
        Select Case field
            Case "GROUP_PACK_ID_ANS", "JOBDETAILSID", "CONT_TRAY_GROUP_ID_ANS", "LABEL_LIST_ZIP", "LABEL_LIST_LINE1", "ELOT", "LACS", "WALK",
                "RESBUS", "FIRM_NAME", "DPV", "URBANIZATION", "PRICE", "ZONE", "RECORDTYPE", "RATE_CODE", "RATE_CODE_ENTRY_POINT", "DEFAULT",
                "QUALID", "SUITELINK", "COUNTY_CODE", "PIECE_PRICE", "POUND_PRICE"
                Return True
        End Select

        Return False
    End Function

    Function IsFieldiAddressSortUS(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Dim tmpField As String = field
        Select Case field
            Case "ZIP_9", "ZIP_4", "DELIVERY_POINT", "CARRIER_ROUTE", "BAGBUN", "OEL", "KEYLINE", "BARCODE", "RATE_LEVEL", "USPS_IMB_SERIAL", "PALLET",
                "BUNDLENUM", "TRAY_NUM", "LISTORDER"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldStatusComment(field As String) As Boolean
        ' Unlike the other predicates, this one neither strips brackets nor trims. "status"
        ' matches, but "[STATUS]" and "STATUS " do not.
        Return "STATUS" = field.ToUpper OrElse "COMMENT" = field.ToUpper
    End Function

    Function IsFieldComponent(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "STREETNUMBER", "STREETNAME", "STREETTYPE", "STREETDIR", "SUITE", "POBOXNUMBER", "POBOXTYPE", "RRNUMBER", "ADD_EXTRA"

                Return True

        End Select

        Return False
    End Function

    Function IsFieldGeoCode(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Select Case field
            Case "FLG_GEOLAT", "FLG_GEOLONG", "FLG_NEARESTPC", "FLG_DISTANCE", "FLG_TIMEZONE"
                Return True
        End Select
        Return False
    End Function

    Function IsFieldDemographicsColumn(field As String) As Boolean
        field = field.ToUpper.Replace("[", "").Replace("]", "").Trim
        Dim tmpField As String = field
        ' The three category names are built from "DemographicsCategory" plus the result of Le for
        ' "1", "2" and "3". They are upper-cased so they can be compared with the normalized
        ' field.
        If tmpField = "DEMOGRAPHICSMATCHAVERAGE" OrElse field = ("DemographicsCategory" & Le("1")).ToUpper OrElse field = ("DemographicsCategory" & Le("2")).ToUpper _
            OrElse field = ("DemographicsCategory" & Le("3")).ToUpper Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The negated AndAlso chain means "any group predicate matches": AndAlso stops at the first
    ''' predicate that returns True. Demographics columns are accepted separately through OrElse.
    ''' For example, "[Zip]" fails both control checks but passes IsFieldAddress, so the result is
    ''' True.
    ''' </summary>
    Function IsFieldiAddress(field As String, ByRef isMachineable As Boolean) As Boolean
        Return Not (Not IsFieldiAddressControlColumnUS(field) AndAlso Not IsFieldiAddressControlColumnCan(field) AndAlso Not IsFieldAddress(field) AndAlso
            Not IsFieldComponent(field) AndAlso Not IsFieldiAddressOrig(field) AndAlso Not IsFieldCorrected(field) AndAlso Not IsFieldStatusComment(field) _
            AndAlso Not IsFieldiAddressSortCan(field, isMachineable) AndAlso Not IsFieldiAddressSortUS(field) AndAlso Not IsFieldiAddressInternal(field) _
            AndAlso Not IsFieldGeoCode(field) AndAlso Not IsFieldiAddressCMACA(field) AndAlso Not IsFieldiAddressNCOACA(field) AndAlso
            Not IsFieldiAddressMoveUpdate(field)) OrElse IsFieldDemographicsColumn(field)
    End Function

    Function IsFieldiAddressSort(field As String, ByRef isMachineable As Boolean) As Boolean
        ' Not applies only to the parenthesized chain, which is then combined by OrElse with
        ' IsFieldiAddressSortUS. A name is therefore a sort column if it is a US or Can control
        ' column, a Can sort column, or a US sort column. For example, "DF" is True because it is
        ' a Can control column, and "BARCODE" is True even when not machineable because the US
        ' sort list contains it.
        Return Not (Not IsFieldiAddressControlColumnUS(field) AndAlso Not IsFieldiAddressControlColumnCan(field) AndAlso Not IsFieldiAddressSortCan(field, isMachineable)) OrElse
        IsFieldiAddressSortUS(field)
    End Function



End Module
