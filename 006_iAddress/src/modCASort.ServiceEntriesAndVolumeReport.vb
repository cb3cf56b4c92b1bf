' Prices a Canadian sort mailing by service and weight, builds the machineable label PDF, writes a
' fixed-width barcode string into each addlist row, and prints or saves the volume summary report.
' GetSOMServiceEntries2016 first groups pieces (by bundle rate code, publication level or weight
' band), then prices each group from CDNPriceList in a second database, and finally orders the
' entries by the keys from GetServiceSortOrder2016 using SortServiceEntries. Printing relies on
' module fields: DoCAVolumeSummaryReportPrint sets the document and font before calling Print, and
' PrintPageHandler reads them while the job runs.
Option Compare Text

Imports System.IO
Imports System.Text
Imports System.Web.SessionState
Imports iAddress.modCustom
Imports System.Data
Imports iAddress.modDeclares
Imports iAddress.modEnvironment
Imports iAddress.modIAddress
Imports iAddress.modStandardUtils
Imports iAddress.modCodeSoft
Imports iAddress.modInternationalization
Imports iAddress.modNumberConversion
Imports iAddress.LCPLogging
Imports Microsoft.VisualBasic.ApplicationServices
Imports iAddress.modCanCASSCubagePrinting
Imports System.Drawing.Printing
Imports iAddress.modPrintingIAddress
Imports iAddress.modSOM

Partial Module modCASort

    ''' <summary>
    ''' Set fresh on each print call and shared with PrintPageHandler through module scope, since
    ''' the PrintPage event passes no print settings of its own.
    ''' </summary>
    Private printDoc As PrintDocument
    Private printCopy As Integer
    Private printPage As Integer
    ''' <summary>
    ''' Courier New is monospaced, so the report's text columns stay aligned when drawn.
    ''' </summary>
    Private printFont As Font

    ''' <summary>
    ''' Returns the placeholder "--.--" for restructured values. Otherwise the "0.#0" format keeps
    ''' two decimals, so 3.5 becomes "3.50". The ByRef flags are only read, never changed.
    ''' </summary>
    Private Function TextPrice(value As Double, ByRef doFormat As Boolean, ByRef isRestructure As Boolean) As String
        If isRestructure Then
            Return "--.--"
        Else
            If doFormat Then
                Return value.ToString("0.#0")
            Else
                Return value.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rule as TextPrice but with four decimals for unit prices, so 0.125 becomes "0.1250".
    ''' </summary>
    Private Function TextUnitPrice(ByRef value As Decimal, ByRef doFormat As Boolean, ByRef isRestructure As Boolean) As String
        If isRestructure Then
            Return "--.--"
        Else
            If doFormat Then
                Return value.ToString("0.#000")
            Else
                Return value.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns one priced entry per piece group, sorted by SortOrder. Returns an empty array when
    ''' no group has pieces, and Nothing when any group has no matching price row or when an
    ''' exception occurs, so callers must handle both results. The grouping depends on mailType and
    ''' variableThickness. Prices are looked up by sort type, service level, mail size and average
    ''' weight, all as of the mailing date.
    ''' </summary>
    Function GetSOMServiceEntries2016(ByRef db As DBOLE, ByRef sortDetails As CASortDetails) As modCASort.ServiceEntry()
        Dim ret() As ServiceEntry = {}
        Dim sqlBaseRates As String
        Dim targetServiceLevel As String = ""
        ' Starts as the declared piece weight. Only variable-thickness mailings other than type 7
        ' replace it with each group's measured average.
        Dim averageWeight As Decimal = sortDetails.PieceWeightGrams
        ' Builds an Access DateSerial expression from the mailing date's year, month and day
        ' parts. It is embedded in every price query, so only price rows whose ValidFrom to
        ' ValidTo range covers that date match.
        Dim validityDateFunction = "dateSerial(" & CDate(sortDetails.mailingDate).ToString("yyyy,MM,dd") & ")"

        Try
            Dim priceListTable As DataTable
            ' Type 7 groups bundles by PUBLEVEL and keeps the restructure totals. Its later
            ' rate-code mapping reads the same RateCode column.
            If sortDetails.mailType = 7 Then
                priceListTable = db.GetDataTable("SELECT PUBLEVEL as RateCode, Sum(BUNDLE.Count) as PieceCount, SUM(Bundle.Restructure) As RestructureCount FROM BUNDLE GROUP BY BUNDLE.PUBLEVEL")
            ElseIf sortDetails.variableThickness Then
                ' Variable-thickness machineable, 15 and 17 mailings are grouped by weight band,
                ' not by bundle. The distinct bands for this sort type and size come first,
                ' excluding sort level PHA; a null surcharge weight is read as 0.
                If (modCASortUtils.isMachineable(CStr(sortDetails.mailType)) Or sortDetails.mailType = 15 Or sortDetails.mailType = 17) Then
                    sqlBaseRates = "SELECT DISTINCT MailWeightLowG, MailWeightHighG, iif(isnull(SurchargeWeightG),0,SurchargeWeightG) as SurchargeWeight " &
                                   "FROM CDNPriceList WHERE MAILSIZE='" & modCASortUtils.getStringMailSize2016(CStr(sortDetails.mailType), sortDetails.mailSize) &
                                   "' AND SORTTYPECODE='" & sortDetails.mailType &
                                   "' AND ValidFrom<=" & validityDateFunction &
                                   " AND ValidTo>= " & validityDateFunction & " and sortlevel <> 'PHA'"

                    Dim tempCaption As String
                    Dim priceList As DataTable = db.GetDataTable(sqlBaseRates)

                    ' The variable is reused as the accumulator for the UNION ALL query built band
                    ' by band below.
                    sqlBaseRates = ""
                    For weightCount As Integer = 0 To priceList.Rows.Count - 1
                        ' A band whose surcharge weight field equals "0" gives one bucket.
                        ' Otherwise the band is split at the surcharge weight. For example, band 0
                        ' to 50 with surcharge 30 gives buckets for weights over 0 up to 30 and
                        ' over 30 up to 50, so heavier pieces are counted and averaged separately.
                        If priceList.Rows(weightCount).Item("SurchargeWeight").Equals("0") Then
                            If priceList.Rows(weightCount).Item("MailWeightLowG").Equals("0") Then
                                tempCaption = "under" & priceList.Rows(weightCount).Item("MailWeightHighG").ToString() & "g"
                            Else
                                Dim weightRange As String = priceList.Rows(weightCount).Item("MailWeightLowG").ToString() & Le("g") & " " & Lt("to") & " " & priceList.Rows(weightCount).Item("MailWeightHighG").ToString() & Le("g")
                                tempCaption = weightRange
                            End If

                            ' Each bucket counts the addlist pieces with a LISTORDER whose weight
                            ' is above the low bound and at most the high bound, and averages
                            ' their weight. Quotes in the caption are doubled so the caption
                            ' survives as an SQL literal.
                            sqlBaseRates = sqlBaseRates & " UNION ALL SELECT '" & tempCaption.Replace("'", "''") & "' as Caption, count(*) as cc, sum(CA_WEIGHT_G)/count(*) as averageWeight FROM addlist WHERE CA_WEIGHT_G>" & priceList.Rows(weightCount).Item("MailWeightLowG").ToString() &
                                    " AND CA_WEIGHT_G<=" & priceList.Rows(weightCount).Item("MailWeightHighG").ToString() &
                                    " AND LISTORDER IS NOT NULL"
                        Else
                            If priceList.Rows(weightCount).Item("MailWeightLowG").Equals("0") Then
                                tempCaption = "under" & priceList.Rows(weightCount).Item("SurchargeWeight").ToString() & "g"
                            Else
                                Dim weightRange As String = priceList.Rows(weightCount).Item("MailWeightLowG").ToString() & Le("g") & " " & Lt("to") & " " & priceList.Rows(weightCount).Item("SurchargeWeight").ToString() & Le("g")
                                tempCaption = weightRange
                            End If

                            sqlBaseRates = sqlBaseRates & " UNION ALL SELECT '" & tempCaption.Replace("'", "''") & "' as Caption, count(*) as cc, sum(CA_WEIGHT_G)/count(*) as averageWeight FROM addlist" &
                                        " WHERE " &
                                        "CA_WEIGHT_G>" & priceList.Rows(weightCount).Item("MailWeightLowG").ToString() &
                                        " AND CA_WEIGHT_G<=" & priceList.Rows(weightCount).Item("SurchargeWeight").ToString() &
                                        " AND LISTORDER IS NOT NULL"

                            'Add additional bandwidth break
                            tempCaption = priceList.Rows(weightCount).Item("SurchargeWeight").ToString() & Le("g") & " " & Lt("to") & " " & priceList.Rows(weightCount).Item("MailWeightHighG").ToString() & Le("g")

                            sqlBaseRates = sqlBaseRates & " UNION ALL SELECT '" & tempCaption.Replace("'", "''") & "' as Caption, count(*) as cc, sum(CA_WEIGHT_G)/count(*) as averageWeight FROM addlist" &
                                        " WHERE " &
                                        "CA_WEIGHT_G>" & priceList.Rows(weightCount).Item("SurchargeWeight").ToString() &
                                        " AND CA_WEIGHT_G<=" & priceList.Rows(weightCount).Item("MailWeightHighG").ToString() &
                                        " AND LISTORDER IS NOT NULL"
                        End If
                    Next

                    ' Every piece starts with " UNION ALL " (11 characters), so starting at
                    ' character 12 drops only the first one and leaves a valid union.
                    sqlBaseRates = Trim(Mid(sqlBaseRates, 12))
                    ' Each bucket is labelled Machineable with N/A codes. It is ordered by average
                    ' weight because, for this path, SortOrder is later taken from array position.
                    sqlBaseRates = "SELECT 'Machineable' as SortLevel, 'N/A' as RateCode, a.cc as PieceCount, a.averageWeight as PieceWeight, 'N/A' as RestructureCount " &
                                   "FROM (" & sqlBaseRates & ") a ORDER BY a.averageWeight ASC"
                    priceListTable = db.GetDataTable(sqlBaseRates)
                Else
                    ' Non-machineable variable-thickness pieces are matched to their bundles by
                    ' pallet, bundle and container. They are summed per bundle type and rate code,
                    ' then regrouped by rate code. The average is total weight over total count,
                    ' so 100 pieces weighing 3000 g plus 50 weighing 2000 g give 5000/150, about
                    ' 33.3 g.
                    priceListTable = db.GetDataTable("select RateCode, sum(RawPieceCount) as PieceCount, sum(TotalPieceWeight)/sum(RawPieceCount) as PieceWeight, 'N/A' as RestructureCount FROM (" &
                                                      "SELECT BUNDLE.RATE_CODE AS RateCode, Count(addlist.ca_weight_g) AS RawPieceCount, sum(addlist.CA_WEIGHT_G) as TotalPieceWeight, 'N/A' AS RestructureCount " &
                                                      "FROM addlist INNER JOIN BUNDLE ON (addlist.PALLET = BUNDLE.MONOPAL) AND (addlist.BUN = BUNDLE.BUNDLE) AND (addlist.BAG = BUNDLE.CONTAIN) " &
                                                      "GROUP BY BUNDLE.BUNTYPE, BUNDLE.RATE_CODE ORDER BY BUNDLE.BUNTYPE) " &
                                                      "GROUP BY RateCode;")
                End If
            Else
                ' Fixed-thickness mailings take piece, bundle and restructure counts straight from
                ' BUNDLE per RATE_CODE. Every group then shares the declared piece weight.
                priceListTable = db.GetDataTable("SELECT RATE_CODE as RateCode, Sum(BUNDLE.Count) as PieceCount, Count(Bundle) as BundleCount, SUM(Bundle.Restructure) As RestructureCount FROM BUNDLE GROUP BY BUNDLE.RATE_CODE")
            End If

            ' The price list is read through this separate read-only database. The Using block
            ' closes it even when the loop returns early.
            Using dbDetailsCA As New DBOLE(modDatabase.GetDMDSMFullFilePath(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "<DB_PASSWORD>")
                For i = 0 To priceListTable.Rows.Count - 1
                    ' Groups with no pieces are skipped, so the result never holds an empty entry.
                    If Convert.ToInt32(priceListTable.Rows(i).Item("PieceCount")) > 0 Then
                        ' Grows the array by one slot per kept group. ReDim Preserve to the old
                        ' Length adds exactly one element, and the new entry is always the last.
                        If Not IsAllocated(ret) Then
                            ReDim ret(0)
                        Else
                            ReDim Preserve ret(ret.Length)
                        End If

                        With ret(ret.Length - 1)
                            ' For types 2 and 7, rate codes L, R and N map to a display service
                            ' and to the LOC, REG or NAT level used in CDNPriceList. Type 7 names
                            ' its local service differently.
                            If (sortDetails.mailType = 2 Or sortDetails.mailType = 7) Then
                                Select Case priceListTable.Rows(i).Item("RateCode").ToString()
                                    Case "L"
                                        targetServiceLevel = "LOC"
                                        If sortDetails.mailType = 7 Then
                                            .Service = "Local Rural"
                                        Else
                                            .Service = "Local"
                                        End If
                                    Case "R"
                                        targetServiceLevel = "REG"
                                        .Service = "Regional"
                                    Case "N"
                                        targetServiceLevel = "NAT"
                                        .Service = "National"
                                End Select
                            ElseIf (sortDetails.mailType = 15 Or sortDetails.mailType = 17) Then
                                .Service = Lt("Special Handling")
                                targetServiceLevel = "ALL"
                            ElseIf sortDetails.mailType = 13 Then
                                .Service = Lt("Lettermail Machineable")
                                targetServiceLevel = "ALL"
                            Else
                                If modCASortUtils.isMachineable(CStr(sortDetails.mailType)) Then
                                    .Service = Lt("Machineable")
                                    targetServiceLevel = "ALL"
                                End If

                            End If

                            ' Rounds the group's measured average to whole grams with SciRound.
                            ' This rounded weight then picks the price band and drives the
                            ' surcharge.
                            If sortDetails.variableThickness AndAlso sortDetails.mailType <> 7 Then
                                averageWeight = SciRound(Convert.ToDouble(priceListTable.Rows(i).Item("PieceWeight")), 0)
                            End If

                            ' Machineable weight-band entries keep the query's ascending-weight
                            ' order through their array position. All other entries get a key
                            ' built from rate code and weight.
                            If sortDetails.variableThickness Then
                                If modCASortUtils.isMachineable(CStr(sortDetails.mailType)) Then
                                    .SortOrder = ret.Length - 1
                                Else
                                    .SortOrder = GetServiceSortOrder2016(priceListTable.Rows(i).Item("RateCode").ToString(), averageWeight)
                                End If
                            Else
                                .SortOrder = GetServiceSortOrder2016(priceListTable.Rows(i).Item("RateCode").ToString(), averageWeight)
                            End If

                            .pieces = Convert.ToInt32(priceListTable.Rows(i).Item("PieceCount"))

                            ' Picks the price row whose weight band holds the average weight
                            ' (above the low bound, up to the high bound) for this sort type,
                            ' level and size on the mailing date. Only the first returned row is
                            ' used.
                            sqlBaseRates = "SELECT BasePrice, SurchargeWeightG, SurchargePricePerG " &
                               "FROM CDNPriceList WHERE " &
                               "SortTypeCode='" & sortDetails.mailType & "' AND " &
                               "SortLevel='" & targetServiceLevel & "' AND " &
                               "MailSize ='" & modCASortUtils.getStringMailSize2016(CStr(sortDetails.mailType), sortDetails.mailSize) & "' AND " &
                               DecToSql(averageWeight) & " > MailWeightLowG AND " &
                               DecToSql(averageWeight) & " <= MailWeightHighG AND " &
                               validityDateFunction & " >= ValidFrom AND " &
                               validityDateFunction & " <= ValidTo;"

                            Dim recordSet As DataTable = dbDetailsCA.GetDataTable(sqlBaseRates)
                            ' One unpriced group fails the whole calculation, and the entries
                            ' already built are discarded.
                            If recordSet.Rows.Count = 0 Then
                                IAddressMessage(Nothing, modIAddressMessage.MessageType.mtInformation, Lt("Unable to locate pricing for this mailing."), "")
                                Return Nothing
                            End If

                            ' Restructured pieces count only when the restructure option is on and
                            ' the group's count is numeric. The variable-thickness queries return
                            ' 'N/A', so they always get 0.
                            If ImpFile.CASortOptions.restructure AndAlso IsNumeric(priceListTable.Rows(i).Item("RestructureCount")) Then .restructuredPieces = Convert.ToInt32(priceListTable.Rows(i).Item("RestructureCount")) Else .restructuredPieces = 0
                            .piecePrice = Convert.ToDecimal(recordSet.Rows(0).Item("BasePrice"))
                            .pieceWeight = averageWeight

                            ' Grams above the surcharge weight are charged at the per-gram rate.
                            ' Example: base 1.00, surcharge weight 30, rate 0.02 and piece weight
                            ' 45 give 15 extra grams, a 0.30 surcharge, 1.30 per piece, and 260.00
                            ' for 200 pieces. A blank or zero surcharge weight gives no surcharge.
                            Dim weightSurcharge As Decimal
                            Dim surchargeRate As Decimal
                            Dim adjWeight As Decimal
                            If String.IsNullOrWhiteSpace(recordSet.Rows(0).Item("SurchargeWeightG").ToString()) Then
                                weightSurcharge = 0
                            Else
                                weightSurcharge = Convert.ToDecimal(recordSet.Rows(0).Item("SurchargeWeightG"))
                            End If

                            If weightSurcharge > 0 Then
                                surchargeRate = Convert.ToDecimal(recordSet.Rows(0).Item("SurchargePricePerG"))
                            Else
                                surchargeRate = 0
                            End If

                            adjWeight = .pieceWeight - weightSurcharge

                            If adjWeight <= 0 Then
                                surchargeRate = 0
                            Else
                                surchargeRate = surchargeRate * adjWeight
                            End If

                            .piecePriceTotal = .piecePrice + surchargeRate
                            ' kgPrice receives the per-piece surcharge amount, not a per-kilogram
                            ' rate.
                            .kgPrice = surchargeRate
                            .totalCost = .piecePriceTotal * .pieces
                        End With
                    End If
                Next
            End Using

            ' Sorts only when the array is non-empty, because the sort reads the element at its
            ' midpoint index unconditionally.
            If ret.Length > 0 Then SortServiceEntries(ret, LBound(ret), ret.Length - 1)

            Return ret
        Catch e As Exception
            ' Any failure in the queries or conversions is reported here, and the result becomes
            ' Nothing.
            GenericException(e, Le("IADD:2238"), Lt("Unexpected error generating SOM Information"), Lt("Generating SOM"))
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds the sort key as a rate-code offset plus the weight times 100, done through the text
    ''' form of the weight. For "R" and 12.5, "12.5" plus "00" gives "12.500", and joining the
    ''' digits around the point keeps "1250", so the key is 10001250. National or unknown codes add
    ''' 0, so they sort before regional, then local, each by weight. Digits past two decimals are
    ''' dropped, not rounded.
    ''' </summary>
    Private Function GetServiceSortOrder2016(rateCode As String, pieceWeight As Double) As Integer
        Dim ret As Integer
        Dim pieceWeightX100 As Integer
        Dim rateCodeValue As Integer

        Dim weightText As String = CStr(pieceWeight)
        Dim decimalPointPosition As Integer = InStr(1, weightText, ".", CompareMethod.Text)
        If decimalPointPosition = 0 Then
            weightText = weightText & "00"
        Else
            weightText = weightText & "00"
            weightText = Mid(weightText, 1, decimalPointPosition - 1) & Mid(weightText, decimalPointPosition + 1, 2)
        End If
        pieceWeightX100 = CInt(weightText)

        Select Case rateCode
            Case "R"
                rateCodeValue = rateCodeValue + 10000000
            Case "L"
                rateCodeValue = rateCodeValue + 20000000
        End Select

        ret = rateCodeValue + pieceWeightX100
        Return ret
    End Function

    ''' <summary>
    ''' In-place quicksort on SortOrder with a middle pivot, recursing into both partitions. The
    ''' first and last indexes must be valid bounds. Entries with equal keys may change order.
    ''' </summary>
    Private Sub SortServiceEntries(ByRef s() As ServiceEntry, first As Integer, last As Integer)
        Dim low As Integer = first
        Dim high As Integer = last
        Dim pivot As Long = s((first + last) \ 2).SortOrder
        Do
            Do While s(low).SortOrder < pivot
                low = low + 1
            Loop
            Do While s(high).SortOrder > pivot
                high = high - 1
            Loop
            If low <= high Then
                Swap(s(low), s(high))
                low = low + 1
                high = high - 1
            End If
        Loop While low <= high
        If first < high Then SortServiceEntries(s, first, high)
        If low < last Then SortServiceEntries(s, low, last)
    End Sub

    ''' <summary>
    ''' Exchanges the two array slots, which are passed by reference so the array itself changes.
    ''' </summary>
    Private Sub Swap(ByRef a As ServiceEntry, ByRef b As ServiceEntry)
        Dim c As ServiceEntry = a
        a = b
        b = c
    End Sub

    ''' <summary>
    ''' Merges container labels and pallet labels into one temporary PDF, each part only when its
    ''' configured count is above zero. Each part's own file is deleted once appended. The merged
    ''' file is removed when nothing was added, and shown only when displayPDF is set.
    ''' </summary>
    Public Sub CreateCAMachineableLabels(ByRef displayPDF As Boolean)
        Dim filename As String
        Dim labelFile As String = ""
        Dim anyAppended As Boolean = False
        Dim newPDF As PDFSharpW = Nothing

        filename = modStandardUtils.GenerateUniqueFileInTempFolder(Le("MachineableLabels"), Le(".pdf"))
        ' A leftover file of the same name is deleted first so the new PDF starts empty.
        If IO.File.Exists(filename) Then Kill(filename)

        Try
            newPDF = New PDFSharpW(filename)

            If ImpFile.CASortOptions.machineableLabelsOnlyNumberOfContainers > 0 Then
                labelFile = CreateCAContainerLabels(False, False, False, "", False)
                If Not String.IsNullOrWhiteSpace(labelFile) Then
                    newPDF.AppendPDF(labelFile)
                    anyAppended = True
                    IO.File.Delete(labelFile)
                End If
            End If

            'Start of pallet labels
            If ImpFile.CASortOptions.machineableLabelsOnlyNumberOfPallets > 0 Then
                labelFile = ""
                labelFile = CreateCAPalletLabels(False, 1)
                If Not String.IsNullOrWhiteSpace(labelFile) Then
                    newPDF.AppendPDF(labelFile)
                    anyAppended = True
                    IO.File.Delete(labelFile)
                End If
            End If

        Catch e As Exception
            ' Error 70 is the runtime's permission-denied error, which here is reported as the
            ' previous label file still being open.
            If Err.Number = 70 Then
                MsgBox(Lt("Cannot generate a new label file as a previous label file is still open.") & Environment.NewLine & Lt("Please close the labels or save them as a different filename."), MsgBoxStyle.Information, GetFormMainMenu.Text)
            Else
                MsgBox(Lt("Unable to generate a label file."), MsgBoxStyle.Critical, GetFormMainMenu.Text)
            End If
            ' Returning from the Catch still runs Finally, so the document is ended. The file is
            ' then neither shown nor deleted.
            Return
        Finally
            If newPDF IsNot Nothing Then newPDF.EndDoc()
        End Try

        ' When no label set was appended, the combined PDF is
        ' deleted instead of shown.
        If Not anyAppended Then
            If IO.File.Exists(filename) Then Kill(filename)
        Else
            If displayPDF Then ShowPDF(filename)
        End If

    End Sub

    ''' <summary>
    ''' Writes a barcode string into each addlist row that has a six-character postal code, adding
    ''' the BARCODE column first. Returns an empty string on success, otherwise an error text. When
    ''' som is blank, it is filled from the counter, and because som is ByRef the caller sees that
    ''' value.
    ''' </summary>
    Public Function AddCAMachineableBarcode(CPCCustomerNumber As String, workPJF As String, ByRef som As String) As String
        If String.IsNullOrWhiteSpace(som) Then
            som = GetCounterValue()
        End If

        Dim sb As New System.Text.StringBuilder

        Try

            Dim deliveryPointSequencCode As String
            Dim adlistUpdate As String
            Dim addType As String
            Dim workValue As String
            Dim workNumber As String
            Dim databaseKey As String
            Dim postalcode As String
            Dim pos As Integer
            Using db As New DBOLE(workPJF, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
                If Not db.AddDatabaseField("addlist", C.ADDLIST_COLUMN_BARCODE_NAME, C.ADDLIST_COLUMN_BARCODE_SIZE, "") Then
                    Return Lt("Unable to add Barcode Column")
                End If

                ' Rows are read in IADDRESSID order, and each row's update uses that ID as its
                ' key.
                Using cmd As New OleDb.OleDbCommand("SELECT PC,ADDTYPE,RRNUMBER,POBOXNUMBER,STREETNUMBER,SUITE,IADDRESSID FROM addlist ORDER BY IADDRESSID", db.connection)
                    Using dbRecordSet As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        Do While dbRecordSet.Read
                            sb.Clear()

                            postalcode = dbRecordSet.GetValue(0).ToString.Replace(" ", "").ToUpper
                            If 6 = postalcode.Length Then
                                ' The prefix "CAF," plus the postcode and a comma is 11
                                ' characters. Every address branch below then adds a 10-character
                                ' field.
                                sb.AppendFormat("CAF,{0},", postalcode)
                                addType = dbRecordSet.GetValue(1).ToString
                                databaseKey = dbRecordSet.GetValue(6).ToString
                                Select Case addType
                                    ' A rural route uses its last four characters, or is
                                    ' right-justified to four when shorter. It goes after four
                                    ' blanks and a comma, prefixed with R.
                                    Case "R"
                                        workNumber = dbRecordSet.GetValue(2).ToString.Trim()
                                        If workNumber.Length < 4 Then
                                            workNumber = RightJustify(workNumber, 4)
                                        Else
                                            workNumber = workNumber.Substring(workNumber.Length - 4)
                                        End If
                                        sb.Append("    ,R" + workNumber)
                                    ' A PO box follows the same width rule as the rural route,
                                    ' prefixed with B.
                                    Case "P"
                                        workNumber = dbRecordSet.GetValue(3).ToString
                                        If workNumber.Length < 4 Then
                                            workNumber = RightJustify(workNumber, 4)
                                        Else
                                            workNumber = workNumber.Substring(workNumber.Length - 4)
                                        End If
                                        sb.Append("    ,B" + workNumber)
                                    ' The street number is split into a number and a one-character
                                    ' suffix. "123 1/2" gives 123 and 2, "45A" gives 45 and A, and
                                    ' "45" gives 45 and 0. The number keeps its last three
                                    ' characters, so "1234" becomes "234". Type A adds the suite
                                    ' in five characters; type N adds five blanks.
                                    Case "N", "A"
                                        workNumber = dbRecordSet.GetValue(4).ToString.Trim
                                        If workNumber.Length > 0 Then
                                            pos = InStr(workNumber, " ")
                                            If pos > 0 Then
                                                workValue = Right(workNumber, Len(workNumber) - pos)
                                                Select Case workValue
                                                    Case "1/4"
                                                        workValue = "1"
                                                    Case "1/2"
                                                        workValue = "2"
                                                    Case "3/4"
                                                        workValue = "3"
                                                End Select
                                                workNumber = Left(workNumber, pos - 1)
                                            Else
                                                If Not IsNumeric(workNumber.Substring(workNumber.Length - 1)) Then 'last char is not a number
                                                    workValue = workNumber.Substring(workNumber.Length - 1)
                                                    workNumber = Left(workNumber, Len(workNumber) - 1)
                                                Else
                                                    workValue = "0"
                                                End If
                                            End If
                                            If workNumber.Length < 3 Then
                                                sb.Append(RightJustify(workNumber, 3))
                                            Else
                                                sb.Append(workNumber.Substring(workNumber.Length - 3))
                                            End If
                                            sb.Append(workValue + ",")
                                            If addType = "A" Then
                                                workNumber = dbRecordSet.GetValue(5).ToString
                                                If workNumber.Length > 5 Then
                                                    sb.Append(workNumber.Substring(workNumber.Length - 5))
                                                Else
                                                    sb.Append(RightJustify(workNumber, 5))
                                                End If
                                            Else ' "N"
                                                sb.Append(Space(5))
                                            End If
                                        Else
                                            sb.Append(Space(4) + "," + Space(5))
                                        End If
                                    Case Else
                                        sb.Append(Space(4) + "," + Space(5))
                                End Select

                                ' ZeroFix output plus the database key must total 21 characters
                                ' for the row to be written.
                                deliveryPointSequencCode = ZeroFix(som, 21 - databaseKey.Length) + databaseKey
                                sb.Append(",0,000" + CPCCustomerNumber + "," + deliveryPointSequencCode)

                                ' The full layout is 11 + 10 + 6 + customer number + 1 + 21
                                ' characters. It reaches 56 only with a seven-character customer
                                ' number and one-character suffix, so any other row keeps its
                                ' existing value.
                                If sb.Length = 56 Then
                                    adlistUpdate = "UPDATE addlist SET BARCODE='" & sb.ToString().Replace("'", "''") & "' WHERE iAddressID =" & databaseKey
                                    db.Execute(adlistUpdate)
                                End If
                            End If
                        Loop
                    End Using
                End Using
            End Using

        Catch ex As Exception
            Return ex.Message
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Prints the report in portrait through the printer chosen by the print file. The page handler
    ''' is attached only for this Print call, so repeated calls do not add duplicate handlers.
    ''' </summary>
    Public Sub DoCAVolumeSummaryReportPrint(ByRef pft As PrintFileType)

        On Error GoTo L0

        printDoc = New PrintDocument
        printDoc.PrinterSettings = pft.LoadPrinter()
        printDoc.PrinterSettings.DefaultPageSettings.Landscape = False

        printFont = New Font(New FontFamily("Courier New"), 10, FontStyle.Regular, GraphicsUnit.Point)

        printCopy = 1
        printPage = 1
        AddHandler printDoc.PrintPage, AddressOf PrintPageHandler
        printDoc.Print() 'Actually prints the document.
        RemoveHandler printDoc.PrintPage, AddressOf PrintPageHandler

        Exit Sub

L0:
        ' Error 482 is the runtime's printer error, which is shown to the user as a cancelled
        ' print.
        If Err.Number = 482 Then
            MsgBox("Printing Cancelled")
        Else
            GenericError(Err, "IADD:2200")
        End If

    End Sub

    ''' <summary>
    ''' Draws the whole report as one text block at 10,10. HasMorePages is left false, so the job
    ''' ends after this page.
    ''' </summary>
    Private Sub PrintPageHandler(ByVal sender As Object, ByVal args As System.Drawing.Printing.PrintPageEventArgs)

        Dim text As String = GetCAVolumeSummaryReport()

        args.Graphics.DrawString(text, printFont, System.Drawing.Brushes.Black, 10, 10)

    End Sub

    ''' <summary>
    ''' An existing file is moved aside first. Its name loses ".txt" and gains a yyyy-MM-dd_hh-mm-ss
    ''' stamp plus ".txt", so earlier reports are kept. An empty name does nothing.
    ''' </summary>
    Public Sub SaveCAVolumeSummaryReportPrint(fileName As String)
        ' this version does not use a PrintFileType because we don't print, we save to file
        If Not String.IsNullOrEmpty(fileName) Then
            Try
                If IO.File.Exists(fileName) Then
                    IO.File.Move(fileName, Replace(fileName, ".txt", "") & Now.ToString("yyyy-MM-dd_hh-mm-ss") & ".txt")
                End If

                IO.File.WriteAllText(fileName, GetCAVolumeSummaryReport())
            Catch ex As Exception
                IAddressMessageException(ex, modIAddressMessage.MessageType.mtFatal, Lt("Failed to write Volumne Summary"), Lt("Failed to write file"))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the same report text as a PDF. Unlike the text save, an existing file is not renamed
    ''' first.
    ''' </summary>
    Public Sub SaveCAVolumeSummaryReportPDF(fileName As String)
        If Not String.IsNullOrEmpty(fileName) Then
            Try
                Dim report As String = GetCAVolumeSummaryReport()
                modPDFUtil.StringToPDF(report, fileName)
            Catch ex As Exception
                IAddressMessageException(ex, modIAddressMessage.MessageType.mtFatal, Lt("Failed to write Volumne Summary"), Lt("Failed to write file"))
            End Try
        End If
    End Sub

End Module
