Module modCheckColumnNames

    'Checks if field is an iAddress field that is older than 2008 style iAddress
    'Return:
    '   true if field is an iAddress field
    '   false otherwise
    Public Function isFieldiAddressInternal(ByVal field As String) As Boolean
        isFieldiAddressInternal = False
        ' The field is passed ByVal, so upper-casing it here leaves the caller's string unchanged
        ' and makes the match ignore case.
        field = UCase$(field)
        Select Case field
            'InternalUse
            Case "IADDRESSID", "SORTNUMBER", "CONTAINERSORTNUMBER", "BUNDLESORTNUMBER", "FLGFIRMINDEX", "FLGFIRMCOUNT", "CA_WEIGHT_G", "US_WEIGHT_OZ", "CA_WEIGHT_G", "US_WEIGHT_OZ", "CA_THICKNESS_MM", "US_THICKNESS_IN", "US_WEIGHT_OZ", "ID"

                isFieldiAddressInternal = True
        End Select
    End Function
    'Checks if field is a dBase stored with leadingZeros field
    'Return:
    '   true if field is one of these special fields
    '   false otherwise
    Public Function isFieldDBaseZeros(ByVal field As String) As Boolean
        field = UCase$(field)
        ' Unlike the sort lists, these three names carry no trailing underscore.
        isFieldDBaseZeros = (field = "LISTORDER") Or (field = "TRAY_NUM") Or (field = "BUNDLENUM")
    End Function

    'Checks if field is an iAddress Control Column for Can fields
    'Return:
    '   true if field is an iAddress Control Column Can field
    '   false otherwise
    Public Function isFieldiAddressControlColumnCan(ByVal field As String) As Boolean
        isFieldiAddressControlColumnCan = False
        field = UCase$(field)
        Select Case field

            ' RESBUS and PRICE also appear in the US control list, and PUBLEVEL in the Canadian
            ' sort list. VALID, CORRECT, CORRECT_TEXT and IADDSTATUS also count as corrected
            ' fields. A caller that tests groups one by one can match one name in more than one
            ' group.
            Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", "SORTEDID", "BUN", "BAG", "ADDTYPE", "BUNTYPE", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "VALID", "USER_LANG", "CORRECT", "CORRECT_TEXT", "IADDSTATUS", "RDF", "PALLET", "ISCOMMON", "PUBLEVEL", "PRICE",
            "RESBUS" 'NCOALINK
                isFieldiAddressControlColumnCan = True
        End Select
    End Function
    'Checks if field is an iAddress Sort Can
    'Return:
    '   true if field is an iAddress Sort fieldCan
    '   false otherwise
    Public Function isFieldiAddressSortCan(ByVal field As String, ByRef isMachineable As Boolean) As Boolean
        isFieldiAddressSortCan = False
        field = UCase$(field)
        Select Case field
            Case "BARCODE"
                ' BARCODE counts as a Canadian sort field only when the caller says the piece is
                ' machineable. The flag is only read here.
                If isMachineable = True Then
                    isFieldiAddressSortCan = True
                End If
            ' The Canadian names LISTORDER_, BUNDLENUM_ and TRAY_NUM_ carry a trailing underscore,
            ' so they differ from the US names LISTORDER, BUNDLENUM and TRAY_NUM.
            Case "DMC", "BAGBUN", "LISTORDER", "OEL", "LISTORDER_", "BREAKS", "BUNDLENUM_", "TRAY_NUM_", "PUBLEVEL"

                isFieldiAddressSortCan = True
        End Select
    End Function
    'Checks if field is an iAMD MoveUpdate employed field.
    'Return:
    '   true if field is an iAMD MoveUpdate employed field.
    '   false otherwise
    Public Function isFieldiAddressMoveUpdate(ByVal field As String) As Boolean
        isFieldiAddressMoveUpdate = False
        field = UCase$(field)
        Select Case field

            Case "MVUP_CODES" 'iAMD
                isFieldiAddressMoveUpdate = True
        End Select
    End Function
    'Checks if field is an iAMD CMACA field used
    'Return:
    '   true if field is an iAMD CMACA field
    '   false otherwise
    Public Function isFieldiAddressCMACA(ByVal field As String) As Boolean
        isFieldiAddressCMACA = False
        field = UCase$(field)
        Select Case field

            Case "DNM_CODES", "CMA_CODES" 'iAMD
                isFieldiAddressCMACA = True
        End Select
    End Function
    'Checks if field is an iAMD NCOA field
    'Return:
    '   true if field is an iAMD NCOA field
    '   false otherwise
    Public Function isFieldiAddressNCOACA(ByVal field As String) As Boolean
        isFieldiAddressNCOACA = False
        field = UCase$(field)
        Select Case field
            Case "NCOA" 'iAMD
                isFieldiAddressNCOACA = True
        End Select
    End Function

    'Checks if field is an iAddress Orig field
    'Return:
    '   true if field is an iAddress Orig field
    '   false otherwise
    Public Function isFieldiAddressOrig(ByVal field As String) As Boolean
        isFieldiAddressOrig = False
        field = UCase$(field)
        Select Case field
            Case "ORIGFIRM_NAME", "ORIGFNAM", "ORIGLNAM", "ORIGNAME1", "ORIGNAME2", "ORIGNAME3", "ORIGADD", "ORIGADD2", "ORIGCITY", "ORIGPROV", "ORIGPC", "ORIGUSER_LANG", "ORIGCOUNTRY", "ORIGURBANIZATION"

                isFieldiAddressOrig = True
        End Select
    End Function

    'Checks if field selected is an "Extra" Control Column field. These are fields added to the UserControlColumns database when they are not part of the basic compliment. Their "simple" names (assigned by the user during UserControl Column definition are stored in constant strings and a comparion is made at the time of creating the Excel charts. These are the only control column fields that can change after the fact.
    'Return:
    '   true if field is an iAddress Control Columns Extra field. The field names are assigned after the fact in DB file UserControlColumnDefinitions, and not hard coded in the constants. The special name is assigned after iAddress is over.
    '   false if it is NOT one of these Extra fields
    Public Function isFieldSelectedExtraControl(ByVal field As String, ByVal extrafields As String) As Boolean
        ' The extra-field list is read as a run of segments, each closed by "]", and only the text
        ' after "[" in each segment is compared. For example, "[Alpha][Beta]" gives "Alpha" and
        ' then "Beta". An empty list returns False.
        Dim workingfield As String = extrafields
        While workingfield <> ""
            Dim loc As Short = InStr(workingfield, "]")
            ' InStr gives 0 when no "]" remains, so any text after the last "]" is never compared
            ' and the loop ends.
            If loc Then
                Dim extrafieldpair As String = Mid(workingfield, 1, loc - 1)
                ' When "]" is the last character, Mid past the end gives "", which ends the loop.
                workingfield = Mid(workingfield, loc + 1)

                ' If a segment has no "[", InStr gives 0 and Mid from position 1 keeps the whole
                ' segment as the name.
                loc = InStr(extrafieldpair, "[")
                extrafieldpair = Mid(extrafieldpair, loc + 1)
                'first the extra field
                If UCase$(extrafieldpair) = UCase$(field) Then
                    Return True
                End If
            Else
                Exit While
            End If
        End While
        Return False
    End Function
    'Checks if field is of corrected type and as such must be moved to Column 2 during Ouput Report.
    'Return:
    '   True if VALID, CORRECT, CORRECT_TEXT, IADDSTATUS
    '   False Otherwise
    Public Function isFieldCorrected(ByVal field As String) As Boolean
        'used when transfering output to sort file from database
        isFieldCorrected = False
        field = UCase$(field)
        Select Case field
                Case "VALID", "CORRECT", "CORRECT_TEXT", "IADDSTATUS"
                    isFieldCorrected = True
        End Select
    End Function

    'Checks if field is of address variety.
    'Return:
    '   true if field is an address type
    '   false if it is not an address type
    Public Function isFieldAddress(ByVal field As String) As Boolean
        'used when transfering output to sort file from database
        isFieldAddress = False
        field = UCase$(field)
        Select Case field
            ' FIRM_NAME and URBANIZATION also pass the US control-column check, and USER_LANG also
            ' passes the Canadian control-column check.
            Case "FIRM_NAME", "URBANIZATION", "ADD", "ADD2", "CITY", "PROV", "PC", "COUNTRY", "USER_LANG", "NAME1", "NAME2", "NAME3", "FNAM", "LNAM"
                isFieldAddress = True
        End Select
    End Function

    'Checks if field is an iAddress Control Column for US fields
    'Return:
    '   true if field is an iAddress Control Column US field
    '   false otherwise
    Public Function isFieldiAddressControlColumnUS(ByVal field As String) As Boolean
        isFieldiAddressControlColumnUS = False
        field = UCase$(field)
        Select Case field
            Case "LACS", "ELOT", "WALK", "RESBUS", "FIRM_NAME", "DPV", "URBANIZATION", "GROUP_PACK_ID_ANS", "JOBDETAILSID", "CONT_TRAY_GROUP_ID_ANS", "LABEL_LIST_ZIP", "LABEL_LIST_LINE1", "PRICE", "ZONE", "RECORDTYPE", "RATE_CODE", "RATE_CODE_ENTRY_POINT", "DEFAULT", "QUALID", "SUITELINK", "COUNTY_CODE", "PIECE_PRICE", "POUND_PRICE"

                isFieldiAddressControlColumnUS = True
        End Select
    End Function

    'Checks if field is an iAddress Sort US
    'Return:
    '   true if field is an iAddress Sort field
    '   false otherwise
    Public Function isFieldiAddressSortUS(ByVal field As String) As Boolean
        isFieldiAddressSortUS = False
        field = UCase$(field)
        Select Case field
            Case "BAGBUN", "BARCODE", "USPS_IMB_SERIAL", "KEYLINE", "ZIP", "ZIP_4", "DELIVERY_POINT", "CARRIER_ROUTE", "OEL", "RATE_LEVEL", "PALLET", "BUNDLENUM", "TRAY_NUM", "LISTORDER"

                isFieldiAddressSortUS = True
        End Select
    End Function
    Public Function isFieldStatusComment(ByVal field As String) As Boolean
        ' Both names are compared in upper case, so "Status" or "comment" also match.
        Return UCase$(field) = "STATUS" Or UCase$(field) = "COMMENT"
    End Function
    'Checks if field is of a component variety.
    'this is part of an iaddress component so that we may subsequently extend the python Verify COA product.
    'Can and US addresses treated the same, since once added as a record, they are combined to the add element in the sort file
    'Return:
    '   true if field is a component type field
    '   false if it is not a component type field
    Public Function isFieldComponent(ByVal field As String) As Boolean
        isFieldComponent = False
        field = UCase$(field)
        Select Case field
            Case "STREETNUMBER", "STREETNAME", "STREETTYPE", "STREETDIR", "SUITE",
            "POBOXNUMBER", "POBOXTYPE",
            "RRNUMBER", "ADD_EXTRA"
                isFieldComponent = True
        End Select
    End Function

    'Checks if field is an iAddress GeoCode field
    'Return:
    '   true if field is an iAddress GeoCode field
    '   false otherwise
    Public Function isFieldGeoCode(ByVal field As String) As Boolean
        isFieldGeoCode = False
        field = UCase$(field)
        Select Case field
            Case "FLG_GEOLAT", "FLG_GEOLONG", "FLG_NEARESTPC", "FLG_DISTANCE", "FLG_TIMEZONE"
                isFieldGeoCode = True
        End Select
    End Function

    'Checks if field is Demographics Column Field
    'Return:
    '   true if field is DemographicsCategory1, DemographicsCategory2, DemographicsCategory3, or DemographicsMatchAverage 
    '   false otherwise
    Public Function isFieldDemographicsColumn(ByVal field As String) As Boolean
        isFieldDemographicsColumn = False
        field = UCase$(field)
        Select Case field
            ' These Case values are built on every call, so the three category names match
            ' whatever Le returns for each digit, compared in upper case.
            Case "DEMOGRAPHICSMATCHAVERAGE", UCase$("DemographicsCategory" & Le("1")), UCase$("DemographicsCategory" & Le("2")), UCase$("DemographicsCategory" & Le("3"))
                isFieldDemographicsColumn = True
        End Select
    End Function

    'Checks if field is an iAddress field
    'Return:
    '   true if field is an iAddress field
    '   false otherwise
    Public Function isFieldiAddress(ByVal field As String, ByRef isMachineable As Boolean) As Boolean
        ' Or does not short-circuit, so every group check runs and their order does not change the
        ' result. Extra control fields and the dBase leading-zero names are not part of this test.
        isFieldiAddress = isFieldiAddressControlColumnUS(field) Or isFieldiAddressControlColumnCan(field) Or isFieldAddress(field) Or isFieldComponent(field) Or isFieldiAddressOrig(field) Or isFieldCorrected(field) Or isFieldStatusComment(field) Or isFieldiAddressSortCan(field, isMachineable) Or isFieldiAddressSortUS(field) Or isFieldiAddressInternal(field) Or isFieldGeoCode(field) Or isFieldiAddressCMACA(field) Or isFieldiAddressNCOACA(field) Or isFieldiAddressMoveUpdate(field) Or isFieldDemographicsColumn(field) Or isFieldQRCode(field)
    End Function
    'Checks if field is an iAddress Sort field
    'Return:
    '   true if field is an iAddress Sort field
    '   false otherwise
    Public Function isFieldiAddressSort(ByVal field As String, ByRef isMachineable As Boolean) As Boolean
        ' BARCODE is also in the US sort list, which ignores isMachineable. So for BARCODE this
        ' combined result is True whatever the flag holds.
        isFieldiAddressSort = isFieldiAddressControlColumnUS(field) Or isFieldiAddressControlColumnCan(field) Or isFieldiAddressSortCan(field, isMachineable) Or isFieldiAddressSortUS(field)
    End Function

    Public Function isFieldQRCode(ByVal field As String) As Boolean
        isFieldQRCode = False
        field = UCase$(field)
        Select Case field
            Case "QR_CODE"
                isFieldQRCode = True
        End Select
    End Function

End Module
