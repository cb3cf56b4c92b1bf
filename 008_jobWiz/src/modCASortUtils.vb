Module modCASortUtils

    Public PriceFCP As Decimal ' Price for first class presort (1002)
    Public PriceRDF As Decimal ' Price for RDC
    Public PriceRR As Decimal ' Price for reveive and runs
    Public PriceDMD As Decimal ' price for dmd
    Public PriceUDF As Decimal ' price for udf
    Public PriceDCF As Decimal ' price for delivery confirmation
    Public PriceRes As Decimal ' price for res sort; a candidate for deletion once we remove the 9999 phantom price list

    'CDN version 3.0
    Public PricePhantomOld As Decimal
    Public PriceRegional As Decimal
    Public PriceLocal As Decimal
    Public PriceNational As Decimal

    ''' <summary>
    ''' Get bundle minimum for the mail type.
    ''' </summary>
    ''' <param name="mailType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBundleMinimum(ByVal mailType As String) As Short
        Select Case mailType
            Case "Addressed Admail SH", "Personalized Mail SH", "ADDRESSED_SH" : Return 8
            Case "Publications Mail LCP", "Publications Mail DFP", _
            "PUBLICATION_SPECIAL_HANDLING", "PUBLICATION_NDG", "PUBLICATION_LCP", "PUBLICATION_DFP" : Return 6
            Case "Book Presort", "BOOK", "Lettermail Machineable", "Publications Mail Machineable", "Personalized Mail Machineable", _
            "PERSONALIZED_MACHINEABLE", "LETTERMAIL_MACHINEABLE", "PUBMAIL_MACHINEABLE" : Return 0
            ' Unknown mail types get the same minimum of 8 as the SH types.
            Case Else : Return 8
        End Select
    End Function

    ''' <summary>
    ''' mail size 2014 version
    ''' </summary>
    ''' <param name="mailType"></param>
    ''' <param name="mailSize"></param>
    ''' <param name="forPricing">indicates pricing option with different costs</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getStringMailSize(ByRef mailType As String, ByRef mailSize As Short, ByRef forPricing As Boolean) As String
        Dim retVal As String = ""

        Select Case mailType
            Case "Publications Mail Machineable", exportedMailSortType.PublicationsMailMachineable, "PUBMAIL_MACHINEABLE", "Publications Mail LCP", "Publications Mail SH", exportedMailSortType.PublicationsMailSH, exportedMailSortType.PublicationsMailDFP, "PUBLICATION_LCP", "PUBLICATION_DFP", _
            "PUBLICATION_NDG", "PUBLICATION_SPECIAL_HANDLING", exportedMailSortType.PublicationsMailLCP
                'Only for Pub Sorts
                If mailSize = CA_MailSize.Standard Then
                    retVal = "STANDARD"
                ElseIf mailSize = CA_MailSize.Oversized Then
                    retVal = "OVERSIZED"
                End If
                'Only for pub sorts due to misprized input data file coming from NewZealand
                If forPricing Then
                    ' The size is set first and then overwritten with "All" when pricing, so for
                    ' these types the result matches the 2016 mapping.
                    Select Case mailType
                        Case "Publications Mail LCP", exportedMailSortType.PublicationsMailSH, exportedMailSortType.PublicationsMailDFP, "PUBLICATION_LCP", "PUBLICATION_DFP", "PUBLICATION_NDG"
                            retVal = "All"
                    End Select
                End If
            ' This mapping has no case for "Personalized Mail Machineable" or the PCT types, so
            ' they return an empty string here.
            Case "Address Admail Machineable", exportedMailSortType.AddressedAdMailMachineable, "PERSONALIZED_MACHINEABLE", "Lettermail Machineable", exportedMailSortType.LetterMailMachineable, "LETTERMAIL_MACHINEABLE"
                'Only for personalized
                Select Case mailSize
                    Case CA_MailSize.Standard
                        If forPricing Then
                            retVal = "STANDARD"
                        Else
                            retVal = "STANDARD"
                        End If
                    Case CA_MailSize.Oversized
                        retVal = "OVERSIZED"
                End Select
                'Only for SH
            Case "Addressed Admail SH", exportedMailSortType.AddressedAdMailSH, "ADMAIL_SPECIAL_HANDLING", "PERSONALIZED_SPECIAL_HANDLING", "Personalized Mail SH"
                Select Case mailSize
                    Case CA_MailSize.Standard
                        retVal = "STANDARD"
                    Case CA_MailSize.Oversized
                        retVal = "OVERSIZED"
                    Case CA_MailSize.Dimensional
                        retVal = "DIMENSIONAL"
                End Select
        End Select
        Return retVal
    End Function

    ''' <summary>
    ''' In 2016 oversized lettermail can be charged with NZP price.
    ''' This is not applicable for all other sort types.
    ''' </summary>
    ''' <param name="mailType"></param>
    ''' <param name="mailSize"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getStringMailSize2016(ByRef mailType As String, ByRef mailSize As Short) As String
        ' forPricing is always True here, so the publication types listed in the pricing case
        ' return "All" rather than a size.
        Return getStringMailSize2016WithPriceOption(mailType, mailSize, True)
    End Function

    ''' <summary>
    ''' mail size 2016 version
    ''' </summary>
    ''' <param name="mailType"></param>
    ''' <param name="mailSize"></param>
    ''' <param name="forPricing">indicates pricing option with different costs</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getStringMailSize2016WithPriceOption(ByVal mailType As String, ByVal mailSize As Short, forPricing As Boolean) As String
        Select Case mailType
            Case "Publications Mail Machineable", exportedMailSortType.PublicationsMailMachineable, "PUBMAIL_MACHINEABLE", "Publications Mail LCP", "Publications Mail SH", "Publications Mail DFP", exportedMailSortType.PublicationsMailSH, exportedMailSortType.PublicationsMailDFP, "PUBLICATION_LCP", "PUBLICATION_DFP", _
            "PUBLICATION_NDG", "PUBLICATION_SPECIAL_HANDLING", exportedMailSortType.PublicationsMailLCP
                'Only for Pub Sorts
                'Only for pub sorts due to misprized input data file coming from NewZealand
                If forPricing Then
                    ' When pricing, these publication types return "All" before the size is looked
                    ' at, so their price lookup ignores size. Publications Mail Machineable and
                    ' PUBLICATION_SPECIAL_HANDLING still go on to the size check.
                    Select Case mailType
                        Case "Publications Mail LCP", exportedMailSortType.PublicationsMailSH, exportedMailSortType.PublicationsMailDFP, "PUBLICATION_LCP", "PUBLICATION_DFP", "PUBLICATION_NDG"
                            Return "All"
                    End Select
                End If
                ' Publication types have no DIMENSIONAL size. Any size other than standard or
                ' oversized ends with String.Empty.
                If mailSize = CA_MailSize.Standard Then
                    Return "STANDARD"
                ElseIf mailSize = CA_MailSize.Oversized Then
                    Return "OVERSIZED"
                End If
            Case "Address Admail Machineable", "Personalized Mail Machineable", exportedMailSortType.AddressedAdMailMachineable, "PERSONALIZED_MACHINEABLE", "Lettermail Machineable", _
                 exportedMailSortType.LetterMailMachineable, "LETTERMAIL_MACHINEABLE", "Postal Code Targeting Machineable", exportedMailSortType.PostalCodeTargetingMachineable, "PCT_MACHINEABLE", _
                 "Postal Code Targeting SH", "PCT_SPECIAL_HANDLING", CA_MailTypes.PostalCodeTargetingSH
                'Only for personalized
                Select Case mailSize
                    ' Dimensional is not mapped for machineable or PCT types and gives
                    ' String.Empty.
                    Case CA_MailSize.Standard
                        Return "STANDARD"
                    Case CA_MailSize.Oversized
                        Return "OVERSIZED"
                End Select
                'Only for SH
            Case "Addressed Admail SH", "Personalized Mail SH", exportedMailSortType.AddressedAdMailSH, "ADMAIL_SPECIAL_HANDLING", "PERSONALIZED_SPECIAL_HANDLING"
                Select Case mailSize
                    Case CA_MailSize.Standard
                        Return "STANDARD"
                    Case CA_MailSize.Oversized
                        Return "OVERSIZED"
                    Case CA_MailSize.Dimensional
                        Return "DIMENSIONAL"
                End Select
        End Select
        ' Unknown mail types and unmapped sizes return String.Empty, not Nothing.
        Return String.Empty
    End Function

    ''' <summary>
    ''' container type conversion between (flattub, letterflatainer) and (FLAT_TUB, LETTERFLATAINER)
    ''' </summary>
    ''' <param name="containerType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetEnglishContainerType(ByRef containerType As String) As String
        ' Matching is case-insensitive. Unknown types give an empty string, unlike
        ' getIntContainerType, which defaults to letterflatainer.
        Select Case UCase(containerType)
            Case "LETTERFLATAINER"
                Return "Letterflatainer"
            Case "FLAT_TUB", "FLATTUB"
                Return "Flattub"
            Case Else
                Return ""
        End Select
    End Function

    Public Function isMachineable(ByRef mailType As String) As Boolean
        Select Case mailType
            Case "Address Admail Machineable", "Publications Mail Machineable", "Lettermail Machineable", "Personalized Mail Machineable", "Postal Code Targeting Machineable", _
                exportedMailSortType.AddressedAdMailMachineable, exportedMailSortType.PublicationsMailMachineable, exportedMailSortType.LetterMailMachineable, exportedMailSortType.PostalCodeTargetingMachineable
                Return True
            Case "PERSONALIZED_MACHINEABLE", "LETTERMAIL_MACHINEABLE", "PUBMAIL_MACHINEABLE", "PCT_MACHINEABLE"
                Return True
            Case Else : Return False
        End Select
    End Function
    Public Function isLCPSort(ByRef mailType As String) As Boolean
        Select Case mailType
            ' Also true for the personalized and PCT SH types, not only for publications LCP.
            Case "Publications Mail LCP", "Personalized Mail SH", "Postal Code Targeting SH"
                Return True
            Case exportedMailSortType.PublicationsMailSH, exportedMailSortType.AddressedAdMailSH, exportedMailSortType.PublicationsMailLCP, CA_MailTypes.PostalCodeTargetingSH
                Return True
            Case "PERSONALIZED_SPECIAL_HANDLING", "PUBLICATION_LCP", "PCT_SPECIAL_HANDLING"
                Return True
            Case Else : Return False
        End Select

    End Function
    ''' <summary>
    ''' Convert mailtype from word to integer
    ''' </summary>
    ''' <param name="mailType"></param>
    ''' <returns>0 if cant' convert and legacy numerical mailtypes</returns>
    ''' <remarks></remarks>
    Public Function GetIntMailType(ByRef mailType As String) As Short
        Select Case mailType
            ' Several names share one code, so converting back with GetTextMailingType does not
            ' always return the original name. For example, "Addressed Admail SH" comes back as
            ' "Personalized Mail SH". Unknown names give 0.
            Case "Address Admail Machineable", "Personalized Mail Machineable" : Return CA_MailTypes.PersonalizedMachineable
            Case "Publications Mail SH", "Publications Mail LCP" : Return CA_MailTypes.PublicationsMailSH
            Case "Publications Mail Machineable" : Return CA_MailTypes.PublicationsMailMachineable
            Case "Publications Mail DFP" : Return CA_MailTypes.PublicationsMailDFP
            Case "Lettermail Machineable" : Return CA_MailTypes.LetterMailMachineable
            Case "Addressed Admail SH", "Personalized Mail SH" : Return CA_MailTypes.PersonalizedSH
            Case "Postal Code Targeting Machineable" : Return CA_MailTypes.PostalCodeTargetingMachineable
            Case "Postal Code Targeting SH" : Return CA_MailTypes.PostalCodeTargetingSH
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Gets Text MailingType
    ''' </summary>
    ''' <param name="mailType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTextMailingType(ByRef mailType As Short) As String
        Dim retVal As String = ""
        Select Case mailType
            Case CA_MailTypes.PersonalizedMachineable : retVal = "Personalized Mail Machineable"
            Case CA_MailTypes.PublicationsMailSH : retVal = "Publications Mail SH"
            Case CA_MailTypes.PublicationsMailMachineable : retVal = "Publications Mail Machineable"
            Case CA_MailTypes.PublicationsMailDFP : retVal = "Publications Mail DFP"
            Case CA_MailTypes.LetterMailMachineable : retVal = "Lettermail Machineable"
            ' Code 1 and PersonalizedSH both map to "Personalized Mail SH". Unknown codes give an
            ' empty string.
            Case 1, CA_MailTypes.PersonalizedSH : retVal = "Personalized Mail SH"
            Case CA_MailTypes.PostalCodeTargetingMachineable : retVal = "Postal Code Targeting Machineable"
            Case CA_MailTypes.PostalCodeTargetingSH : retVal = "Postal Code Targeting SH"
            Case Else
        End Select
        Return retVal
    End Function

    Public Function IsNDGSort(ByRef mailType As String) As Boolean
        Select Case mailType
            Case "Publications Mail DFP", exportedMailSortType.PublicationsMailDFP, "PUBLICATION_DFP", "PUBLICATION_NDG"
                Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' While Sorter requires bundle minimum of 150+ pieces, CDN imposes a bundle minimum of 100
    ''' This is required to issue bracode only with the presence of municipality information and 100 per bundle.
    ''' </summary>
    ''' <param name="sortType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSortMinVolumePerDeposit(ByRef sortType As Short, ByRef mailingDate As DateTime) As Short
        Select Case sortType
            Case CA_MailTypes.LetterMailMachineable : Return 1000
            Case CA_MailTypes.PersonalizedMachineable : Return 100
            ' Code 1 is accepted alongside the named types and gets the SH threshold of 1000. This
            ' matches GetTextMailingType, which also maps 1 to Personalized Mail SH.
            Case CA_MailTypes.PublicationsMailSH, CA_MailTypes.PersonalizedSH, 1 : Return 1000
            Case CA_MailTypes.PublicationsMailDFP : Return 50
            Case CA_MailTypes.PublicationsMailMachineable : Return 100

                'PCT has the same threshold as transdata min
            Case CA_MailTypes.PostalCodeTargetingSH : Return 1000
            Case CA_MailTypes.PostalCodeTargetingMachineable, CA_MailTypes.PostalCodeTargetingSHMachineable : Return 100
            Case Else
                ' An unknown sort type shows a message and returns -1. Callers must treat a
                ' negative value as no known minimum rather than as a volume.
                IAddressMessage(Nothing, MessageType.Normal, Lt("Missing min volume for the sort type"), Lt("Missing Minimum Volume"), False)
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' 2014 size
    ''' There is no mapping prior to STANDARD = SHORTLONG and OVERSIZED = OVERSIZEDLONG
    ''' </summary>
    ''' <param name="mailSize"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getIntMailSize(ByRef mailSize As String) As Short
        ' Matching is case-insensitive, and a Nothing argument throws from ToUpper. Unknown text
        ' gives 0.
        Select Case mailSize.ToUpper
            Case "STANDARD", CA_MailSize.Standard.ToString : Return CA_MailSize.Standard
            Case "OVERSIZED", CA_MailSize.Oversized.ToString : Return CA_MailSize.Oversized
            Case "DIMENSIONAL", CA_MailSize.Dimensional.ToString : Return CA_MailSize.Dimensional
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' CA Maximum only accept letterflatainer
    ''' </summary>
    ''' <param name="containerType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getIntContainerType(ByRef containerType As String) As Short
        Select Case UCase(containerType)
            Case "LETTERFLATAINER" : Return CA_ContainerType.LetterFLATTAINER
            Case "FLAT_TUB" : Return CA_ContainerType.FLATTUB
            Case "FLATTUB" : Return CA_ContainerType.FLATTUB
            ' Any unrecognised text, including an empty string, falls back to letterflatainer.
            Case Else : Return CA_ContainerType.LetterFLATTAINER
        End Select
    End Function

    ''' <summary>
    ''' Gets Text Pallet Type
    ''' </summary>
    ''' <param name="palletType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getTextMonoPalletType(ByRef palletType As Short) As String
        Dim retVal As String = ""
        ' Only 3002 and 3004 give a name. Code 3001 and any other code give the empty string.
        Select Case palletType
            Case 3001 : retVal = ""
            Case 3002 : retVal = "Pallet"
            Case 3004 : retVal = "Monotainer"
        End Select
        Return retVal
    End Function

    Public Function getIntMonoPalletType(ByRef palletType As String) As Short
        Dim retVal As Short = 3001
        ' Matching is case-sensitive. Unrecognised text keeps the 3001 default, the same result as
        ' ConvertPalletType.
        Select Case palletType
            Case ""
                retVal = 3001
            Case "Pallet"
                retVal = 3002
            Case "Monotainer"
                retVal = 3004
        End Select
        Return retVal

    End Function
    Public Function GetPhantomPrice(ByRef mailType As String, ByRef maildate As DateTime, ByRef mailSize As Short, ByRef pieceWeight As Decimal, ByRef db As DBOLE) As Decimal
        'Always assume the weight is pieceweight in gram
        '3.0 test
        If mailType = "Publications Mail DFP" Or mailType = "Publications Mail SH" Then
            ' Publications DFP and SH are priced with size "ALL" at sort level "LOC" and weight 1,
            ' so the piece weight has no effect on their price.
            Return GetCAPrice(mailType, maildate, "ALL", 1, "LOC", db)
        ElseIf mailType = "Personalized Mail Machineable" Or mailType = "Personalized Mail SH" Then
            ' Personalized types are the only ones priced here with the real piece weight, so only
            ' they can pick up a weight surcharge. Their sort level is "PHA".
            Return GetCAPrice(mailType, maildate, getStringMailSize2016WithPriceOption(mailType, mailSize, True), pieceWeight, "PHA", db)
        Else
            ' All other types use weight 1, which lands in the lowest weight band and stays under
            ' any surcharge threshold of 1 g or more.
            Return GetCAPrice(mailType, maildate, getStringMailSize2016WithPriceOption(mailType, mailSize, True), 1, "ALL", db)
        End If
    End Function

    ''' <summary>
    ''' Get the final price based on the assumption that the weight is piece weight, and always in gram
    ''' </summary>
    ''' <param name="mailType">mailType</param>
    ''' <param name="mailDate">mailDate</param>
    ''' <param name="mailSize">mailSize</param>
    ''' <param name="pieceWeight">piece Weight</param>
    ''' <param name="sortLevel">sort level = all for oversized</param>
    ''' <param name="db">db</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCAPrice(mailType As String, mailDate As DateTime, mailSize As String, pieceWeight As Decimal, sortLevel As String, ByRef db As DBOLE) As Decimal
        ' Both locals start at zero, so an unmatched lookup gives a price of 0, and a
        ' piece with no surcharge gives just the base price. A failed lookup raises an exception.
        Dim basePrice As Decimal
        Dim weightChargePrice As Decimal
        GetCAPriceBrokenDown(mailType, mailDate, mailSize, pieceWeight, sortLevel, db, basePrice, weightChargePrice)
        Return basePrice + weightChargePrice
    End Function

    ''' <summary>
    ''' Get the base price and weight charge price separately ; we cannot store like base price $3 and weight price $2; we can've them in a single field ,
    ''' but, to do adjustments, we have to be increase / decrease base price 
    ''' </summary>
    ''' <param name="mailType">mailType</param>
    ''' <param name="maildate">mailDate</param>
    ''' <param name="mailSize">mailSize</param>
    ''' <param name="pieceWeight">piece Weight</param>
    ''' <param name="sortLevel">sort level = all for oversized</param>
    ''' <param name="db">db</param>
    ''' <param name="basePrice">out parameter - the base price</param>
    ''' <param name="weightChargePrice">the weight charge price</param>
    ''' <remarks></remarks>
    Public Sub GetCAPriceBrokenDown(mailType As String, maildate As DateTime, mailSize As String, pieceWeight As Decimal, sortLevel As String, ByRef db As DBOLE,
                                    ByRef basePrice As Decimal, ByRef weightChargePrice As Decimal)
        ' weightChargePrice is only assigned when a surcharge applies. Neither output is assigned
        ' when no row matches, so both keep the values passed in. A failed query is logged and rethrown.
        Dim thresholdG As Integer
        ' The format yyyy,MM,dd yields the three DateSerial arguments in year, month, day order.
        ' The price row's ValidFrom and ValidTo are both inclusive around this date.
        Dim dateSql As String = "dateSerial(" + maildate.ToString("yyyy,MM,dd") + ")"
        Dim selectSql As String
        Dim sizeString As String = mailSize
        ' Only these two spellings are normalised. Any other size text, such as "All" or
        ' "DIMENSIONAL", goes to the query unchanged.
        Select Case mailSize
            Case "Oversized" : sizeString = "OVERSIZED"
            Case "Short/Long" : sizeString = "STANDARD"
        End Select
        Try
            ' The weight band is open at the bottom and closed at the top, so a 50 g piece matches
            ' a row with MailWeightLowG 0 and MailWeightHighG 50, not a row starting at 50. Sort
            ' level and size are quote-doubled before going into the text, and the sort type goes
            ' in as its numeric code.
            selectSql = "SELECT BasePrice, SurchargeWeightG, SurchargePricePerG From CDNPriceList where " +
                " SortTypeCode = '" + CStr(GetMailTypeCodeFromMailType(mailType)) + "' AND " +
                " SortLevel = '" + Replace(sortLevel, "'", "''") + "' AND " +
                " MailSize ='" + Replace(sizeString, "'", "''") + "' AND " +
                DecToSql(pieceWeight) + " > MailWeightLowG AND " + DecToSql(pieceWeight) + " <= MailWeightHighG AND " +
                dateSql + " >= ValidFrom AND " + dateSql + " <= ValidTo"

            D.FileLog(D.LOG_FILE_GENERIC, "sql=" + selectSql)
            Using dt As DataTable = db.GetDataTable(selectSql)
                'Tricking mechanism SelectSql is made aspecially with the intention that only one record will be returned.
                'Later it turned out there will be two records sometimes.
                If dt.Rows.Count > 0 Then
                    ' Only the first row is read when several match. An empty or null
                    ' SurchargeWeightG leaves the threshold at 0, which turns off the weight
                    ' charge below.
                    thresholdG = 0
                    If Not String.IsNullOrWhiteSpace(dt.Rows(0).Item("SurchargeWeightG").ToString) Then
                        thresholdG = Convert.ToInt32(dt.Rows(0).Item("SurchargeWeightG"))
                    End If
                    ' The surcharge step that follows works like this: with a threshold of 50 g,
                    ' an 80 g piece and 0.01 per gram, the weight charge is (80 - 50) * 0.01 =
                    ' 0.30 on top of the base price. Nothing is added at or below the threshold.
                    basePrice = Convert.ToDecimal(dt.Rows(0).Item("BasePrice"))

                    'Surcharge should be based on piece weight and weight limit; not the parcel weight. Don't confuse with phamtom weight
                    If thresholdG > 0 And pieceWeight > thresholdG Then
                        'has weight charge
                        weightChargePrice = Convert.ToDecimal((pieceWeight - thresholdG) * Convert.ToDecimal(dt.Rows(0).Item("SurchargePricePerG")))
                    End If
                End If
            End Using
        Catch ex As Exception
            D.FileLog(D.LOG_FILE_GENERIC, "price query failed: " + ex.Message)
            Throw
        End Try
    End Sub

    Public Function GetMailTypeCodeFromMailType(ByRef mailTypeWords As String) As Short
        Dim sortTypeName As String = mailTypeWords
        If sortTypeName = "Address Admail Machineable" OrElse sortTypeName = "Personalized Mail Machineable" Then
            Return CA_MailTypes.PersonalizedMachineable
        ElseIf sortTypeName = "Publications Mail DFP" Then
            Return CA_MailTypes.PublicationsMailDFP
        ElseIf sortTypeName = "Publications Mail Machineable" Then
            Return CA_MailTypes.PublicationsMailMachineable
        ElseIf sortTypeName = "Lettermail Machineable" Then
            Return CA_MailTypes.LetterMailMachineable
        ElseIf sortTypeName = "Addressed Admail SH" OrElse sortTypeName = "Personalized Mail SH" Then
            Return CA_MailTypes.PersonalizedSH
        ElseIf sortTypeName = "Publications Mail SH" OrElse sortTypeName = "Publications Mail LCP" Then
            Return CA_MailTypes.PublicationsMailSH
        ElseIf sortTypeName = "Postal Code Targeting" OrElse sortTypeName = CA_MailTypes.PostalCodeTargetingSHMachineable Then
            Return CA_MailTypes.PostalCodeTargetingMachineable
        ElseIf sortTypeName = "Postal Code Targeting Machineable" OrElse sortTypeName = CA_MailTypes.PostalCodeTargetingMachineable Then
            Return CA_MailTypes.PostalCodeTargetingMachineable
        ElseIf sortTypeName = "Postal Code Targeting SH" OrElse sortTypeName = CA_MailTypes.PostalCodeTargetingSH Then
            Return CA_MailTypes.PostalCodeTargetingSH
        End If
        ' Names not listed give 0, which goes into the price query as SortTypeCode '0'.
        Return 0
    End Function

    ''' <summary>
    ''' Convert pallet type from works to int
    ''' </summary>
    ''' <param name="palletTypeWords"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConvertPalletType(ByRef palletTypeWords As String) As Short
        ' Uses the same mapping as getIntMonoPalletType, including the 3001 result for unknown
        ' text.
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
    ''' Restructure dates from DMD
    ''' </summary>
    ''' <param name="RestructureStartDate"></param>
    ''' <param name="RestructureEndDate"></param>
    ''' <remarks></remarks>
    Public Sub GetRestructureDates(ByRef RestructureStartDate As Date, ByRef RestructureEndDate As Date)
        Dim sql As String

        ' Both dates stay at DateSerial(1900, 1, 1) when the DMD file is missing, no schedule row
        ' matches or the read fails. Callers can test for that value.
        RestructureStartDate = DateSerial(1900, 1, 1)
        RestructureEndDate = DateSerial(1900, 1, 1)
        If System.IO.File.Exists(GetDMDSMFullFilePath) Then
            ' JOBW-1705 Missing DMD Price for Standard Publications
            Dim dmdEndDate As Date = DMDEndDate2asDate()
            Try
                ' The schedule is looked up for the day after the DMD end date, so the result is
                ' the period containing that following day.
                Dim ValidToMax As Date = dmdEndDate.AddDays(1)
                Dim dateSql As String = "dateSerial(" + ValidToMax.ToString("yyyy,MM,dd") + ")"
                sql = "select * from data_schedule where FromDate<=" + dateSql + " and ToDate>=" + dateSql
                Dim dt As DataTable = DBOLE.GetDataTable(GetDMDSMFullFilePath(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "<DMD_DB_PASSWORD>", sql)
                ' Only the first matching row is used.
                If dt.Rows.Count > 0 Then
                    RestructureStartDate = GetDateFromStandardDate(dt.Rows(0).Item("FromDate").ToString)
                    RestructureEndDate = GetDateFromStandardDate(dt.Rows(0).Item("ToDate").ToString)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Maximum per container
    ''' Calculation is independent from the Realisation, as this method is used for path folder creation at the very beginning
    ''' </summary>
    ''' <param name="lblCaption">helper label shown on GUI</param>
    ''' <remarks></remarks>
    Public Function GetContainerMax_Deprecated(ByRef auto As JobFlowClass, ByRef lblCaption As String) As Integer
        Dim longerDimension As Double
        Dim narrowDimension As Double
        Dim maxpercontainer As Integer = 0
        Dim containerMax As Integer
        ' Applies the same dimension and weight limits as GetContainerMax. The two give equal
        ' counts only while their numbers are kept in step.
        With auto.caSortOptions
            'SHORT/LONG/OPEN; LOOSE weight in gram
            If .pieceThickness > 0.0 Then
                If .pieceHeight > .pieceLength Then
                    longerDimension = .pieceHeight
                    narrowDimension = .pieceLength
                Else
                    longerDimension = .pieceLength
                    narrowDimension = .pieceHeight
                End If
            Else
                Return 0
            End If

            If .containerType = "LETTERFLATAINER" Then
                'length <= 245mm            width <= 150mm
                If longerDimension <= 245 And narrowDimension <= 150 Then
                    containerMax = Floor(394 / .pieceThickness)
                    lblCaption = Lt("Letterflatainer can be filled along its length.")

                ElseIf longerDimension <= 245 And narrowDimension <= 156 Then
                    containerMax = Floor(394 / .pieceThickness)
                    lblCaption = Lt("Tilting maybe required. Official height 150mm")

                ElseIf narrowDimension <= 150 And longerDimension <= 394 Then
                    containerMax = Floor(245 / .pieceThickness)
                    lblCaption = Lt("Letterflatainer can be filled along its width.")
                End If
                maxpercontainer = containerMax

                If .pieceWeight >= 0 Then
                    If .pieceWeight * containerMax > 21705 Then
                        maxpercontainer = Floor(21705 / .pieceWeight)
                    End If
                End If


            ElseIf .containerType = "FLAT_TUB" Or .containerType = "FLATTUB" Then
                'Flat tub
                'length <= 240mm            width <= 400mm
                If narrowDimension <= 240 And longerDimension <= 303 Then
                    containerMax = Floor(405 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be filled along its length.")

                ElseIf narrowDimension <= 240 And longerDimension <= 405 Then 'SINGLE STACK
                    containerMax = Floor(303 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be single stack filled.")

                ElseIf narrowDimension <= 303 And longerDimension <= 405 Then
                    containerMax = Floor(240 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be filled along its width.")
                End If
                maxpercontainer = containerMax
                If .pieceWeight >= 0 Then
                    If .pieceWeight * containerMax > 21000 Then
                        maxpercontainer = Floor(21000 / .pieceWeight)
                    End If
                End If
            End If
        End With

        Return maxpercontainer
    End Function

    ''' <summary>
    ''' Maximum per container
    ''' Calculation is independent from the Realisation, as this method is used for path folder creation at the very beginning
    ''' </summary>
    ''' <param name="lblCaption">helper label shown on GUI</param>
    ''' <remarks></remarks>
    Public Function GetContainerMax(ByRef job As JobFlowClass, ByRef lblCaption As String) As Integer
        Dim longerDimension As Double
        Dim narrowDimension As Double
        Dim maxpercontainer As Integer = 0
        Dim containerMax As Integer
        With job.caSortOptions
            'SHORT/LONG/OPEN; LOOSE weight in gram
            If .pieceThickness > 0.0 Then
                ' Orders the two face dimensions so the checks below do not depend on which of
                ' height and length was entered as the larger.
                If .pieceHeight > .pieceLength Then
                    longerDimension = .pieceHeight
                    narrowDimension = .pieceLength
                Else
                    longerDimension = .pieceLength
                    narrowDimension = .pieceHeight
                End If
            Else
                Return 0
            End If

            If .containerType = "LETTERFLATAINER" Then
                'length <= 245mm            width <= 150mm
                If longerDimension <= 245 And narrowDimension <= 150 Then
                    ' For example, a 2 mm thick piece gives Floor(394 / 2) = 197 pieces.
                    containerMax = Floor(394 / .pieceThickness)
                    lblCaption = Lt("Letterflatainer can be filled along its length.")

                ElseIf longerDimension <= 245 And narrowDimension <= 156 Then
                    containerMax = Floor(394 / .pieceThickness)
                    lblCaption = Lt("Tilting maybe required. Official height 150mm")

                ElseIf narrowDimension <= 150 And longerDimension <= 394 Then
                    containerMax = Floor(245 / .pieceThickness)
                    lblCaption = Lt("Letterflatainer can be filled along its width.")
                End If
                maxpercontainer = containerMax

                ' The weight cap can only lower the count. For example, 197 pieces at 120 g is
                ' 23640 g, which is over 21705, so the count becomes Floor(21705 / 120) = 180. A
                ' weight of 0 never triggers the cap, so there is no division by zero.
                If .pieceWeight >= 0 Then
                    If .pieceWeight * containerMax > 21705 Then
                        maxpercontainer = Floor(21705 / .pieceWeight)
                    End If
                End If


            ' Both spellings of the flat tub code are accepted. Any other container type returns
            ' 0.
            ElseIf .containerType = "FLAT_TUB" Or .containerType = "FLATTUB" Then
                'Flat tub
                'length <= 240mm            width <= 400mm
                If narrowDimension <= 240 And longerDimension <= 303 Then
                    containerMax = Floor(405 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be filled along its length.")

                ElseIf narrowDimension <= 240 And longerDimension <= 405 Then 'SINGLE STACK
                    containerMax = Floor(303 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be single stack filled.")

                ElseIf narrowDimension <= 303 And longerDimension <= 405 Then
                    containerMax = Floor(240 / .pieceThickness)
                    lblCaption = Lt("Flat Tub can be filled along its width.")
                End If
                maxpercontainer = containerMax
                If .pieceWeight >= 0 Then
                    If .pieceWeight * containerMax > 21000 Then
                        maxpercontainer = Floor(21000 / .pieceWeight)
                    End If
                End If
            End If
        End With

        Return maxpercontainer
    End Function

    ''' <summary>
    ''' Generate EST name
    ''' </summary>
    ''' <param name="mailingPlanID"></param>
    ''' <param name="Machineable"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GenerateESTName(ByVal mailingPlanID As String, ByRef Machineable As Boolean) As String
        ' Machineable takes priority and ignores mailingPlanID. Its name comes from the current
        ' time only.
        If Machineable Then
            Return "EST_" & Now.ToString("yyMMddHHmmss") & "_mech"
        ElseIf mailingPlanID <> "" Then
            Return "EST_" & C.MAILING_PLAN_ID_ALPHA_VENDOR_NUMBER & mailingPlanID

        Else
            ' A non-machineable job with an empty plan ID gets an empty name.
            Return ""
        End If
    End Function
End Module
