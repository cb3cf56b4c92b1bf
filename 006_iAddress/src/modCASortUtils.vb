Option Compare Text
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

Module modCASortUtils

    Public PriceFCP As Decimal
    Public PriceRDF As Decimal
    Public PriceRR As Decimal
    Public PriceDMD As Decimal
    Public PriceUDF As Decimal
    Public PriceDCF As Decimal
    Public PriceRes As Decimal

    '2016 pricing modified?
    Public PricePhantomOld As Decimal
    Public PriceRegional As Decimal
    Public PriceLocal As Decimal
    Public PriceNational As Decimal

    'this would derive from the database in future if the bundle size changes
    Public Function GetBundleMinimum(ByVal mailType As String) As Short
        Dim ret As Short

        Select Case mailType
            Case "Addressed Admail SH", "Personalized Mail SH", "ADDRESSED_SH"
                ret = 8

            Case "Publications Mail LCP", "PUBLICATION_LCP", "Publications Mail DFP", "PUBLICATION_DFP", "PUBLICATION_SPECIAL_HANDLING", "PUBLICATION_NDG"
                ret = 6

            Case "Book Presort", "BOOK" _
            , "Lettermail Machineable", "Publications Mail Machineable", "Personalized Mail Machineable", "PERSONALIZED_MACHINEABLE" _
            , "LETTERMAIL_MACHINEABLE", "PUBMAIL_MACHINEABLE"
                ret = 0

            Case Else
                'should never get to this line, as this function is only called upon existing mail types
                ret = 8
        End Select

        Return ret
    End Function

    Public Function getStringMailSize(ByRef mailType As String, ByRef mailSize As Short, ByRef forPricing As Boolean) As String
        Dim ret As String
        ret = ""
        Select Case mailType
            ' The numeric items match a sort code passed as text, such as "12". Under Option
            ' Compare Text the string items match in any case.
            Case "Publications Mail Machineable", 12, "PUBMAIL_MACHINEABLE", "Publications Mail LCP", "Publications Mail SH", 2, 7, "PUBLICATION_LCP", "PUBLICATION_DFP", "PUBLICATION_NDG", "PUBLICATION_SPECIAL_HANDLING", 1
                If 1001 = mailSize Then
                    ret = "STANDARD"
                ElseIf 1002 = mailSize Then
                    ret = "OVERSIZED"
                End If

                'Pricing shows and All column for SORTS 2, 7 and 1 which doesn't exist
                If forPricing Then
                    Select Case mailType
                        Case "Publications Mail LCP", 2, 7, "PUBLICATION_LCP", "PUBLICATION_DFP", "PUBLICATION_NDG"
                            ret = "All"
                    End Select

                End If
            Case "Address Admail Machineable", 11, "PERSONALIZED_MACHINEABLE", "Lettermail Machineable", 13, "LETTERMAIL_MACHINEABLE"

                Select Case mailSize
                    Case 1001  'ok
                        If forPricing Then
                            ret = "STANDARD"
                        Else
                            ret = "STANDARD"
                        End If

                    Case 1002
                        ret = "OVERSIZED"
                End Select

            Case "Addressed Admail SH", 15, "ADMAIL_SPECIAL_HANDLING", "PERSONALIZED_SPECIAL_HANDLING", "Personalized Mail SH"
                Select Case mailSize
                    Case 1001
                        ret = "STANDARD"

                    Case 1002
                        ret = "OVERSIZED"

                    Case 1007
                        ret = "DIMENSIONAL"
                End Select

            Case Else
        End Select
        Return ret
    End Function

    Public Function getStringMailSize2016(ByRef mailType As String, ByRef mailSize As Short) As String
        ' Defaults forPricing to True, so LCP, DFP and NDG publication types always get "All".
        Return getStringMailSize2016WithPriceOption(mailType, mailSize, True)
    End Function

    Public Function getStringMailSize2016WithPriceOption(ByVal mailType As String, ByVal mailSize As Short, ByVal forPricing As Boolean) As String
        Select Case mailType
            Case "Publications Mail Machineable", 12, "PUBMAIL_MACHINEABLE", "Publications Mail LCP", "Publications Mail SH", "Publications Mail DFP", 2, 7, "PUBLICATION_LCP", "PUBLICATION_DFP", "PUBLICATION_NDG", "PUBLICATION_SPECIAL_HANDLING", 1
                ' This is checked before the size, so "All" is returned for these types even when
                ' mailSize is not 1001 or 1002.
                If forPricing Then
                    Select Case mailType
                        Case "Publications Mail LCP", 2, 7, "PUBLICATION_LCP", "PUBLICATION_DFP", "PUBLICATION_NDG"
                            Return "All"
                    End Select
                End If

                If 1001 = mailSize Then
                    Return "STANDARD"
                ElseIf 1002 = mailSize Then
                    Return "OVERSIZED"
                End If

            Case "Address Admail Machineable", "Personalized Mail Machineable", 11, "PERSONALIZED_MACHINEABLE", "Lettermail Machineable", 13, "LETTERMAIL_MACHINEABLE", "Postal Code Targeting Machineable", 18, "PCT_MACHINEABLE", "Postal Code Targeting SH", "PCT_SPECIAL_HANDLING", 17
                Select Case mailSize
                    Case 1001
                        Return "STANDARD"

                    Case 1002
                        Return "OVERSIZED"
                End Select

            Case "Addressed Admail SH", "Personalized Mail SH", 15, "ADMAIL_SPECIAL_HANDLING", "PERSONALIZED_SPECIAL_HANDLING"
                Select Case mailSize
                    Case 1001
                        Return "STANDARD"

                    Case 1002
                        Return "OVERSIZED"

                    Case 1007
                        Return "DIMENSIONAL"
                End Select
        End Select
        ' An empty result means the type and size pair has no price column. Unknown types, unknown
        ' sizes and 1007 outside the SH types all end here.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Unknown types return an empty string, unlike getIntContainerType, which falls back to the
    ''' Letterflatainer.
    ''' </summary>
    Public Function GetEnglishContainerType(ByRef containerType As String) As String
        ' VERY TEMP ONE DAY CONTAINER TYPE WILL BE AN INTEGER KEY
        GetEnglishContainerType = ""

        ' allow for mixed case inputs, system actually uses all upper case
        Select Case UCase$(containerType)
            Case "LETTERFLATAINER"
                GetEnglishContainerType = "Letterflatainer"

            Case "FLAT_TUB", "FLATTUB"
                GetEnglishContainerType = "Flattub"

            Case Else
                GetEnglishContainerType = ""

        End Select
    End Function

    Public Function isMachineable(ByRef mailType As String) As Boolean
        Select Case mailType
            Case "Address Admail Machineable", "Publications Mail Machineable", "Lettermail Machineable", "Personalized Mail Machineable", "Postal Code Targeting Machineable", 11, 12, 13, 18
                Return True

            Case "PERSONALIZED_MACHINEABLE", "LETTERMAIL_MACHINEABLE", "PUBMAIL_MACHINEABLE", "PCT_MACHINEABLE"
                Return True

            Case Else
                Return False
        End Select
    End Function

    'certainly LCP is its own sort because the data setup for that sort tab is set up differently from BP sorts and is imported from a different file type.
    Public Function isLCPSort(ByRef mailType As String) As Boolean
        Select Case mailType
            Case "Publications Mail LCP", "Personalized Mail SH", "Postal Code Targeting SH", 2, 15, 1, 17
                Return True


            Case "PERSONALIZED_SPECIAL_HANDLING", "PUBLICATION_LCP", "PCT_SPECIAL_HANDLING"
                Return True

            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' preferred, this value will go in RunLists
    ''' </summary>
    ''' <param name="mailType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIntMailType(ByRef mailType As String) As Short

        Select Case mailType
            Case "Address Admail Machineable", "Personalized Mail Machineable"
                Return 11

            Case "Publications Mail LCP", "Publications Mail SH"
                Return 2

            Case "Publications Mail Machineable"
                Return 12
            Case "Publications Mail DFP"
                Return 7
            Case "Lettermail Machineable"
                Return 13

            Case "Addressed Admail SH", "Personalized Mail SH"
                Return 15

            Case "Postal Code Targeting Machineable"
                Return 18

            Case "Postal Code Targeting SH"
                Return 17
            Case Else

                Return 0
        End Select
    End Function

    ''' <summary>
    ''' This is not the inverse of GetIntMailType. Code 11 always returns "Personalized Mail
    ''' Machineable", 15 and 1 both return "Personalized Mail SH", and 8, 9, 10, 14, 16 and unknown
    ''' codes return an empty string.
    ''' </summary>
    Public Function GetTextMailingType(ByRef mailType As Short) As String
        Dim ret As String
        ret = ""

        'This needs to be updated with new mail types
        Select Case mailType
            Case 11
                ret = "Personalized Mail Machineable"

            Case 2
                ret = "Publications Mail SH"

            Case 12
                ret = "Publications Mail Machineable"

            Case 7
                ret = "Publications Mail DFP"

            Case 13
                ret = "Lettermail Machineable"

            Case 15, 1
                ret = "Personalized Mail SH"

            Case 17
                ret = "Postal Code Targeting SH"
            Case 18
                ret = "Postal Code Targeting Machineable"

            Case 8
            Case 9
            Case 10
            Case 14
            Case 16

        End Select
        Return ret
    End Function

    Public Function IsNDGSort(ByRef mailType As String) As Boolean
        Select Case mailType
            Case "Publications Mail DFP", 7, "PUBLICATION_DFP", "PUBLICATION_NDG"
                Return True

            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' one day this will come from a database table
    ''' </summary>
    ''' <param name="sortType"></param>
    ''' <param name="mailingDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSortMinVolumePerDeposit(ByRef sortType As Short, ByRef mailingDate As Date) As Short

        'do we want this minimum volume enforced by being setup for new mailings
        'or should an older job remain as is

        Select Case sortType

            Case 13 'Lettermail machineable
                Return 1000

            Case 16, 18 'Postal code targeting machineable
                Return 100

            Case 1, 15 'special handling
                Return 1000

            Case 11 'Address Admail Machineable, Personalized Mail Machineable
                Return 100

            Case 2 'Publications Mail SH, LCP
                Return 1000

            Case 7 'Publications Mail DFP
                Return 50

            Case 12 'Publications Mail Machineable
                Return 100

            Case 17 'Postal Code Targeting SH
                Return 1000

            Case Else
                modIAddressMessage.IAddressMessage(Nothing, _
                        modIAddressMessage.MessageType.mtWarningOKOnly, _
                        Lt("Missing min volume for the sort type"), _
                        Lt("Missing Minimum Volume"))
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' one day this will come from a database table
    ''' </summary>
    ''' <param name="mailSize"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getIntMailSize(ByRef mailSize As String) As Short
        Select Case mailSize.ToUpper()
            Case "STANDARD", "1001"
                Return 1001

            Case "OVERSIZED", "1002"
                Return 1002

            Case "DIMENSIONAL", "1007"
                Return 1007

            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Any unknown or empty container type falls back to 2005, the Letterflatainer code.
    ''' </summary>
    Public Function getIntContainerType(ByRef containerType As String) As Short
        ' one day this will come from a database table
        ' VERY TEMP ONE DAY CONTAINER TYPE SHOULD BE AN INTEGER KEY

        Select Case UCase$(containerType)
            Case "LETTERFLATAINER"
                Return 2005
            Case "FLAT_TUB", "FLATTUB"
                Return 2004
            Case Else
                Return 2005
        End Select
    End Function

    ''' <summary>
    ''' one day this will come from a database table
    ''' </summary>
    ''' <param name="palletType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getTextMonoPalletType(ByRef palletType As Short) As String
        Dim ret As String
        ret = ""
        Select Case (palletType)
            Case 3001
                ret = "" 'shows a empty combo box , aka no selection to begin with
            Case 3002
                ret = "Pallet"
            Case 3004
                ret = "Monotainer"

        End Select

        Return ret
    End Function

    ''' <summary>
    ''' there is no check for int > 2
    ''' </summary>
    ''' <param name="palletType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getIntMonoPalletType(ByRef palletType As String) As Short
        getIntMonoPalletType = 3001

        Select Case (palletType)
            Case "" 'shows a empty combo box , aka no selection to begin with
                getIntMonoPalletType = 3001
            Case "Pallet"
                getIntMonoPalletType = 3002
            Case "Monotainer"
                getIntMonoPalletType = 3004

        End Select

    End Function

    ''' <summary>
    ''' Weight-based prices use the real piece weight only for Personalized Mail. Every other type
    ''' is priced at 1 g. Because the surcharge needs a weight above a positive SurchargeWeightG, a
    ''' 1 g lookup never adds a weight charge.
    ''' </summary>
    Public Function GetPhantomPrice(ByRef mailType As String, ByRef maildate As Date, _
                ByRef mailSize As Short, ByRef pieceWeight As Decimal, _
                ByRef db As DBOLE) As Decimal

        If mailType = "Publications Mail DFP" _
        Or mailType = "Publications Mail SH" Then
            ' Publications DFP and SH are priced from the "ALL" size and "LOC" level rows,
            ' whatever the piece size.
            GetPhantomPrice = GetCAPrice(mailType, maildate, "ALL", 1, "LOC", db)

        ElseIf mailType = "Personalized Mail Machineable" _
        Or mailType = "Personalized Mail SH" Then 'per piece weight
            GetPhantomPrice = GetCAPrice(mailType, maildate, getStringMailSize2016WithPriceOption(mailType, mailSize, True), pieceWeight, "PHA", db)

        Else 'per piece price
            GetPhantomPrice = GetCAPrice(mailType, maildate, getStringMailSize2016WithPriceOption(mailType, mailSize, True), 1, "ALL", db)
        End If

    End Function

    Public Function GetCAPrice(ByVal mailType As String, ByVal mailDate As Date, _
            ByVal mailSize As String, ByVal pieceWeight As Decimal, _
            ByVal sortLevel As String, _
            ByRef db As DBOLE) As Decimal

        Dim base As Decimal
        Dim weightCharge As Decimal

        GetCAPriceBrokenDown(mailType, mailDate, mailSize, pieceWeight, sortLevel, db, basePrice:=base, weightChargePrice:=weightCharge)

        ' Returns 0 when no price row matches, because both parts start at 0. A failed lookup
        ' raises an exception.
        GetCAPrice = base + weightCharge

    End Function

    ''' <param name="mailType"></param>
    ''' <param name="maildate"></param>
    ''' <param name="mailSize"></param>
    ''' <param name="pieceWeight"></param>
    ''' <param name="sortLevel">"ALL", "HAWP", "PHA", "LOC" , "Regional", "Local", "National","Postal Code Targeted For Machineable", "Postal Code Targeted SH" </param>
    ''' <param name="db"></param>
    ''' <param name="basePrice"></param>
    ''' <param name="weightChargePrice"></param>
    Public Sub GetCAPriceBrokenDown(ByVal mailType As String, ByVal maildate As Date, _
        ByVal mailSize As String, ByVal pieceWeight As Decimal, _
        ByVal sortLevel As String, _
        ByRef db As DBOLE, _
            ByRef basePrice As Decimal, ByRef weightChargePrice As Decimal)
        Dim surchargeWeightG As Integer
        ' The date is passed as dateSerial(year,month,day) so the SQL text does not depend on the
        ' machine's date format.
        Dim sqlDateString As String = "dateSerial(" & maildate.ToString("yyyy,MM,dd") & ")"
        Dim priceListSql As String
        Dim mailSizeTranslated As String = mailSize

        'This is probably overkill when getstringmailsize has several translations available but we know it is done anyway
        Select Case mailSize
            Case "Oversized"
                mailSizeTranslated = "OVERSIZED"
            Case "Short/Long"
                mailSizeTranslated = "STANDARD"
        End Select

        Try
            ' Weight bands are open below and closed above. A weight equal to MailWeightHighG
            ' belongs to that band, and a weight equal to MailWeightLowG belongs to the band
            ' below. The mail date must fall within ValidFrom to ValidTo inclusive.
            priceListSql = "SELECT BasePrice, SurchargeWeightG, SurchargePricePerG From CDNPriceList where " & _
                " SortTypeCode = '" & GetMailTypeCodeFromMailType(mailType) & "' AND " & _
                " SortLevel = '" & Replace(sortLevel, "'", "''") & "' AND " & _
                " MailSize ='" & Replace(mailSizeTranslated, "'", "''") & "' AND " & _
                          DecToSql(pieceWeight) & " > MailWeightLowG AND " & _
                          DecToSql(pieceWeight) & " <= MailWeightHighG AND " & _
                        sqlDateString & " >= ValidFrom AND " & sqlDateString & " <= ValidTo" 'Bug reported for 2016 pricing effective June 1
            D.FileLog(D.LOG_FILE_GENERIC, "sql=" & priceListSql)
            Using dt As DataTable = db.GetDataTable(priceListSql)
                ' Only the first matching row is used, so overlapping rows in CDNPriceList are
                ' resolved by whatever order the query returns.
                If dt.Rows.Count > 0 Then
                    surchargeWeightG = 0
                    ' A null SurchargeWeightG becomes an empty string here and leaves
                    ' surchargeWeightG at 0, which means no surcharge.
                    If Not String.IsNullOrWhiteSpace(dt.Rows(0).Item("SurchargeWeightG").ToString) Then
                        surchargeWeightG = Convert.ToInt32(dt.Rows(0).Item("SurchargeWeightG"))
                    End If
                    basePrice = Convert.ToDecimal(dt.Rows(0).Item("BasePrice"))

                    ' The surcharge applies only to grams above SurchargeWeightG. For example,
                    ' with SurchargeWeightG 50, a piece of 80 g and SurchargePricePerG 0.01, the
                    ' charge is (80 - 50) * 0.01 = 0.30. When no surcharge applies,
                    ' weightChargePrice is not assigned at all, so it keeps whatever value the
                    ' caller passed in.
                    If surchargeWeightG > 0 And pieceWeight > surchargeWeightG Then
                        weightChargePrice = (pieceWeight - surchargeWeightG) * Convert.ToDecimal(dt.Rows(0).Item("SurchargePricePerG"))
                    End If
                End If
            End Using

        Catch ex As Exception
            D.FileLog(D.LOG_FILE_GENERIC, "price query failed: " + ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike GetIntMailType, this also maps the generic "Postal Code Targeting" and code 16 to the
    ''' machineable code 18. Unknown types return 0, which matches no price rows.
    ''' </summary>
    Public Function GetMailTypeCodeFromMailType(ByRef mailTypeWords As String) As Short
        ' one day come from a database table
        ' VERY TEMP MAIL TYPE WILL BE AN INTEGER KEY

        Select Case mailTypeWords
            Case "Address Admail Machineable", "Personalized Mail Machineable"
                Return 11
            Case "Publications Mail DFP"
                Return 7
            Case "Publications Mail Machineable"
                Return 12
            Case "Lettermail Machineable"
                Return 13
            Case "Addressed Admail SH", "Personalized Mail SH"
                Return 15
            Case "Publications Mail SH", "Publications Mail LCP"
                Return 2 ' we probably don't need to use this function just guessing at number right now.
            Case "Postal Code Targeting", 16
                Return 18
            Case "Postal Code Targeting Machineable", 18
                Return 18
            Case "Postal Code Targeting SH", 17
                Return 17
            Case Else
                Return 0

        End Select
    End Function

    ''' <summary>
    ''' Same mapping as getIntMonoPalletType, with unknown text falling back to 3001.
    ''' </summary>
    Public Function ConvertPalletType(ByRef palletTypeWords As String) As Short
        ' one day this will come from a database table
        ' VERY TEMP pallet type WILL BE AN INTEGER KEY

        Select Case palletTypeWords
            Case ""
                Return 3001
            Case "Pallet"
                Return 3002
            Case "Monotainer"
                Return 3004
            Case Else
                Return 3001
        End Select
    End Function

    ''' <summary>
    ''' Both dates stay at the default set below when the DMDSM file is missing, when no schedule
    ''' row covers the day after the import end date, or when the read fails. Callers should treat
    ''' that default as "no restructure".
    ''' </summary>
    Public Sub GetRestructureDates(ByRef RestructureStartDate As Date, ByRef RestructureEndDate As Date)
        RestructureStartDate = DateSerial(1900, 1, 1)
        RestructureEndDate = DateSerial(1900, 1, 1)


        If File.Exists(GetDMDSMFullFilePath()) Then
            Dim ImportEndDate As Date = DMDEndDate2asDate()

            Try
                ' The schedule row searched for is the one that covers the first day after the
                ' imported data ends.
                Dim startingDate As Date = ImportEndDate.AddDays(1)

                Dim restructure As String = "dateSerial(" & startingDate.ToString("yyyy,MM,dd") & ")"
                Dim dt As DataTable = _
                  DBOLE.GetDataTable(GetDMDSMFullFilePath, _
                  DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "YOUR_DB_PASSWORD", _
                    "select * from data_schedule where FromDate<=" & restructure & " and ToDate>=" & restructure)

                If dt.Rows.Count > 0 Then
                    RestructureStartDate = GetDateFromStandardDate(dt.Rows(0).Item("FromDate").ToString)
                    RestructureEndDate = GetDateFromStandardDate(dt.Rows(0).Item("ToDate").ToString)
                End If
            Catch ex As Exception
                'there is no restructure start date
            End Try
        End If
    End Sub

    'if something bad happens, return 0, which means no containers can be run
    Public Function GetContainerMax_Deprecated(ByRef auto As JobFlowClass, ByRef lblCaption As String) As Integer
        Dim lth As Double
        Dim wth As Double
        Dim num As Integer
        Dim ret As Integer

        ret = 0

        With auto.caSortOptions
            If .pieceThickness > 0 Then
                If .pieceHeight > .pieceLength Then
                    lth = .pieceHeight
                    wth = .pieceLength
                Else
                    lth = .pieceLength
                    wth = .pieceHeight
                End If
            Else
                Return 0
            End If

            '#1 = Letterflatainer
            'Internal length = 394 mm
            'Internal width = 245 mm
            'Internal height = 150 mm
            'Note: Official height is 150 mm.
            'Capacity : 21,700 lbs

            '3Ft Flat Tub
            'Official length = 405 mm
            'Internal length=393 mm
            'Internal width = 240 mm
            'Official width = 303 mm
            'Internal height = 180 mm
            'Official height = 180 mm
            'Capacity : 21,000 lbs

            If .containerType = "LETTERFLATAINER" Then
                '     Length and Width of piece>>>>>  155 in length and 109 in width
                '     394mm/1.6                               245mm/0.6
                ' are these magic numbers meaning 394 divided by 245 cannot be more than 1.6
                ' 394 by 247 cannot be less than 0.6
                If lth <= 245 And wth <= 150 Then
                    'length and width of pieces are accurate
                    num = Floor(394 / .pieceThickness)
                    lblCaption = Lt("Letterflatainer can be filled along its length.")
                ElseIf lth <= 245 And wth <= 156 Then
                    num = Floor(394 / .pieceThickness)
                    lblCaption = Lt("Tilting maybe required. Official height 150mm")
                ElseIf wth <= 150 And lth <= 394 Then
                    num = Floor(245 / .pieceThickness)
                    lblCaption = Lt("Letterflatainer can be filled along its width.")
                End If
                ret = num

                'assuming we update the weight calculations according to sort type
                'maybe the container depth code should be removed from here, it only applies to addadmai sort type
                If .pieceWeight >= 0 Then
                    'there should be no warning, the auto created weight less than the cutoff should have been altered to zero
                    If (.pieceWeight * num) > 21705 Then
                        ret = Floor(21705 / .pieceWeight)
                    End If
                End If
            ElseIf .containerType = "FLAT_TUB" Or .containerType = "FLATTUB" Then
                '    supports 155 length and width of piece and 104 width
                ' 303 by 240 is capacity and width cannot be narrower
                If wth <= 240 And lth <= 303 Then
                    ' Capacity : 405 by   240 internal length  official length by internal width
                    num = Floor(405 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be filled along its length.")
                ElseIf wth <= 240 And lth <= 405 Then
                    ' Capacity : 303 by   240 internal length  official length by internal width
                    '   only supports 104 thick piece
                    num = Floor(303 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be single stack filled.")
                ElseIf wth <= 303 And lth <= 405 Then
                    ' O      405 by   303 => Capacity : 240 internal length  official length by official width
                    ' only supports 134 thick piece
                    num = Floor(240 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be filled along its width.")
                End If
                ret = num
                'assuming we update the weight calculations according to sort type
                'maybe the container depth code should be removed from here, it only applies to Adadmai sort type
                If .pieceWeight >= 0 Then
                    'there should be no warning, the auto created weight less than the cutoff should have been altered to zero
                    If (.pieceWeight * num) > 21000 Then
                        ret = Floor(21000 / .pieceWeight)
                    End If
                End If
            End If
        End With

        GetContainerMax_Deprecated = ret
    End Function

    ''' <summary>
    ''' changes container size and flat tub weight calculations were updated 2013-06-26
    ''' </summary>
    ''' <param name="job"></param>
    ''' <param name="lblCaption"></param>
    ''' <returns></returns>
    Public Function GetContainerMax(ByRef job As JobFlowClass, ByRef lblCaption As String) As Integer
        Dim lth As Double
        Dim wth As Double
        Dim num As Integer
        Dim ret As Integer

        ret = 0

        With job.caSortOptions
            ' A thickness of zero or less returns 0 containers before any division by thickness,
            ' and leaves lblCaption unchanged.
            If .pieceThickness > 0 Then
                ' lth is the larger of height and length and wth the smaller, so a piece is tested
                ' the same way whichever way its sides were entered.
                If .pieceHeight > .pieceLength Then
                    lth = .pieceHeight
                    wth = .pieceLength
                Else
                    lth = .pieceLength
                    wth = .pieceHeight
                End If
            Else
                Return 0
            End If

            'Letterflatainer
            'Internal length = 394 mm
            'Internal width = 245 mm
            'Internal height = 150 mm
            'Waiting for them to verify the internal height is 160mm
            'Note: Official height is 150 mm.
            'Capacity : 21,700 lbs
            'admail sort type should never fill based on thickness


            'Flat Tub , 240 Gallons (909 liters)
            'Personalized Mail Machineable and Lettermail Machineable Sorts Only Internal length=393 mm
            'Metric Measurement is equal to Imperial Measurement
            'Official length = 405 mm  This width should be compared with the width in machine.
            '***** P19 (Flat tub)
            'Lettermail-FT-001	                                                        All mail pieces should be within the maximum dimensions for Letter Mail: 6.125" in thickness (155 mm), 11.5" in length (292 mm) and 18" in width (457 mm) or 9.5" (241 mm) in length by 6.125" (155 mm) in thickness by 6.125" (155 mm) in width.
            'Lettermail-FT-002	                                   "All mail pieces should be within the maximum dimensions for Letter Mail: 6.125"
            'in thickness (155 mm), 11.5" in length (292 mm) and 18" in width (457 mm) or 9.5"
            '(241 mm) in length by 6.125" (155 mm) in thickness by 6.125" (155 mm) in width."
            'Lettermail-FT-003	                                                      According to the latest shape of your envelope you must stack filled your pieces on every 2.75" which is not allowed in the Production machine.
            'See Attachment for more information
            'Lettermail-FT-004	                                                        "All mail pieces should be within the required dimensions for Letter Mail: minimum 1.031"in thickness (26mm) ; minimum 3.94"in length (100mm) by 5.12"in width (130mm)."

            'Internal width = 240 mm
            'Official width = 303 mm
            'Internal height = 180 mm
            'Official height = 180 mm
            'Capacity : 21,000 lbs
            If .containerType = "LETTERFLATAINER" Then
                '     Length and Width of piece>>>>>  155 in length and 109 in width
                '     394mm/1.6                               245mm/0.6
                ' are these magic numbers meaning 394 divided by 245 cannot be more than 1.6
                ' 394 by 247 cannot be less than 0.6
                If lth <= 245 And wth <= 150 Then
                    'length and width of pieces are accurate
                    num = Floor(394 / .pieceThickness)
                    lblCaption = Lt("Letterflatainer can be filled along its length.")
                ElseIf lth <= 245 And wth <= 156 Then
                    num = Floor(394 / .pieceThickness)
                    lblCaption = Lt("Tilting maybe required. Official height 150mm")
                ElseIf wth <= 150 And lth <= 394 Then
                    num = Floor(245 / .pieceThickness)
                    lblCaption = Lt("Letterflatainer can be filled along its width.")
                End If
                ret = num

                'assuming we update the weight calculations according to sort type
                'maybe the container depth code should be removed from here, it only applies to addadmai sort type
                If .pieceWeight >= 0 Then
                    'there should be no warning, the auto created weight less than the cutoff should have been altered to zero
                    If (.pieceWeight * num) > 21705 Then
                        ret = Floor(21705 / .pieceWeight)
                    End If
                End If
            ' Under Option Compare Text these tests are case-insensitive. Container types other
            ' than these return 0.
            ElseIf .containerType = "FLAT_TUB" Or .containerType = "FLATTUB" Then
                '    supports 155 length and width of piece and 104 width
                ' 303 by 240 is capacity and width cannot be narrower
                If wth <= 240 And lth <= 303 Then
                    ' Capacity : 405 by   240 internal length  official length by internal width
                    num = Floor(405 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be filled along its length.")
                ElseIf wth <= 240 And lth <= 405 Then
                    ' Capacity : 303 by   240 internal length  official length by internal width
                    '   only supports 104 thick piece
                    num = Floor(303 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be single stack filled.")
                ElseIf wth <= 303 And lth <= 405 Then
                    ' O      405 by   303 => Capacity : 240   official length by internal width
                    ' only supports 134 thick piece
                    num = Floor(240 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be filled along its width.")
                End If
                ret = num
                'assuming we update the weight calculations according to sort type
                'maybe the container depth code should be removed from here, it only applies to Adadmai sort type
                If .pieceWeight >= 0 Then
                    'there should be no warning, the auto created weight less than the cutoff should have been altered to zero
                    If (.pieceWeight * num) > 21000 Then
                        ret = Floor(21000 / .pieceWeight)
                    End If
                End If
            End If
        End With

        GetContainerMax = ret
    End Function

    ''' <summary>
    ''' Machineable names ignore mailingPlanID and are built from the current time to the second, so
    ''' two calls in the same second give the same name.
    ''' </summary>
    Public Function GenerateESTName(ByVal mailingPlanID As String, ByRef Machineable As Boolean) As String
        If Machineable Then
            Return "EST_" & Now.ToString("yyMMddHHmmss") & "_mech"
        Else
            ' A mailingPlanID of Nothing also equals String.Empty in VB, so it returns an empty
            ' name too.
            If mailingPlanID <> String.Empty Then
                Return "EST_" & C.MAILING_PLAN_ID_ALPHA_VENDOR_NUMBER & mailingPlanID
            Else
                Return String.Empty
            End If
        End If
    End Function

End Module
