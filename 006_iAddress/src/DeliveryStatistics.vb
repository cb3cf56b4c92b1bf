' Loads per-carrier-route address counts into a sorted in-memory array and uses them to choose a
' rate-level code for mail pieces. LoadDelStat reads either fixed-width 21-byte summary records
' from delstats.txt or, if that file is absent, 309-byte raw records from delstat.txt. It filters
' and totals the raw records per ZIP plus route, sorts them and writes them back out as
' delstats.txt. Lookups by route go through FindEntry, a binary search over data with the
' nine-character ordinal comparer, so data must stay in that order. AddSortPieces accumulates
' pieces into the shared records, FindRateLevel reads those running totals, and
' ClearUserListStatistics resets them between mailings.
Imports System.IO
Imports System.Text

''' <summary>
''' Provides access to Delivery Statistics delstats.txt or delstat.txt file though FindEntry(..)
''' </summary>
Public Class DeliveryStatistics
    ''' <summary>
    ''' Width of the county text in a county record; the county SizeOf adds the 5-character ZIP to
    ''' give 46 bytes.
    ''' </summary>
    Private Const MAXCOUNTYLENGTH As Integer = 41

    ''' <summary>
    ''' One summary record per nine-character ZIP plus route key, kept in comparer order so
    ''' FindEntry can binary search it. It is Nothing until LoadDelStat succeeds, and until then
    ''' every lookup finds nothing and the rate checks fall back to ECRLOT.
    ''' </summary>
    Public data() As DiskSmallDeliveryStatisticsProduct
    Public cdata() As DiskSmallDeliveryStatisticsCountyProduct
    ''' <summary>
    ''' Number of entries in data. ClearUserListStatistics loops to this bound rather than to
    ''' data.Length, so LoadDelStat sets the two together at its end.
    ''' </summary>
    Public records As Integer
    Public countyRecords As Integer

    ''' <summary>
    ''' Raw record layout of delstat.txt, made of fixed-width ASCII text fields read in declaration
    ''' order. LoadDelStat uses only actionCode, zip, carrierRouteId and the bus and res counts.
    ''' </summary>
    Private Class DiskLargeDeliveryStatisticsProduct

        Public Property copyrightDetailCode() As Char
        Public Property zip() As String
        Public Property updateKeyNumber() As String
        Public Property actionCode() As Char
        Public Property carrierRouteId() As String
        Public Property busCentralizedCount() As String
        Public Property busCurbCount() As String
        Public Property busCBUCount() As String
        Public Property busOtherCount() As String
        Public Property busFacilityBoxCount() As String
        Public Property busContractBoxCount() As String
        Public Property busDetachedBoxCount() As String
        Public Property busNPUCount() As String
        Public Property busCallerServiceBoxCount() As String
        Public Property busRemittanceBoxCount() As String
        Public Property busContestBoxCount() As String
        Public Property busOtherBoxCount() As String
        Public Property resCentralizedCount() As String
        Public Property resCurbCount() As String
        Public Property resCBUCount() As String
        Public Property resOtherCount() As String
        Public Property resFacilityBoxCount() As String
        Public Property resContractBoxCount() As String
        Public Property resDetachedBoxCount() As String
        Public Property resNPUCount() As String
        Public Property resCallerServiceBoxCount() As String
        Public Property resRemittanceBoxCount() As String
        Public Property resContestBoxCount() As String
        Public Property resOtherBoxCount() As String
        Public Property GDCount() As String
        Public Property posbusCentralizedCount() As String
        Public Property posbusCurbCount() As String
        Public Property posbusCBUCount() As String
        Public Property posbusOtherCount() As String
        Public Property posbusFacilityBoxCount() As String
        Public Property posbusContractBoxCount() As String
        Public Property posbusDetachedBoxCount() As String
        Public Property posbusNPUCount() As String
        Public Property posbusCallerServiceBoxCount() As String
        Public Property posbusRemittanceBoxCount() As String
        Public Property posbusContestBoxCount() As String
        Public Property posbusOtherBoxCount() As String
        Public Property posresCentralizedCount() As String
        Public Property posresCurbCount() As String
        Public Property posresCBUCount() As String
        Public Property posresOtherCount() As String
        Public Property posresFacilityBoxCount() As String
        Public Property posresContractBoxCount() As String
        Public Property posresDetachedBoxCount() As String
        Public Property posresNPUCount() As String
        Public Property posresCallerServiceBoxCount() As String
        Public Property posresRemittanceBoxCount() As String
        Public Property posresContestBoxCount() As String
        Public Property posresOtherBoxCount() As String
        Public Property posGDCount() As String
        Public Property schemeDropBusiness() As String
        Public Property schemeActiveBusiness() As String
        Public Property schemeActiveResidential() As String
        Public Property financeNumber() As String
        Public Property stateAbbrev() As String
        Public Property countyCode() As String
        Public Property municipalityCityStateKey() As String
        Public Property preferredLastLineCityStateKey() As String

        Public Shared Function SizeOf() As Integer
            ' The widths read in FromBytes add up to this: 21 for the first five fields, 53
            ' five-byte counts (265), and 23 for the last five fields, 309 in all. Adding or
            ' resizing a field means changing both.
            Return 309 'must match the total length of this arrangement of fields
        End Function

        Public Shared Function FromBytes(bytes As Byte()) As DiskLargeDeliveryStatisticsProduct
            ' Bytes past 309 are ignored; only a missing or short buffer is rejected.
            If bytes Is Nothing OrElse bytes.Length < SizeOf() Then Throw New ArgumentException(String.Format("Byte array too small; expecte {0} bytes.", SizeOf()))
            Dim data = New DiskLargeDeliveryStatisticsProduct()
            Dim iIndex As Integer = 0
            ' Function to extract a string of given length
            Dim GetString As Func(Of Integer, String) = Function(len As Integer)
                                                            ' Each call consumes len bytes from the shared
                                                            ' iIndex cursor, so the assignments below must stay
                                                            ' in file order. Trailing NULs and spaces are
                                                            ' trimmed, so a blank count arrives as an empty
                                                            ' string.
                                                            Dim s As String = Encoding.ASCII.GetString(bytes, iIndex, len).TrimEnd(ControlChars.NullChar, " "c)
                                                            iIndex += len
                                                            Return s
                                                        End Function

            data.copyrightDetailCode = CChar(GetString(1))
            data.zip = GetString(5)
            data.updateKeyNumber = GetString(10)
            ' In LoadDelStat this code decides whether the record contributes; only "A" records
            ' are totalled.
            data.actionCode = CChar(GetString(1))
            data.carrierRouteId = GetString(4)
            data.busCentralizedCount = GetString(5)
            data.busCurbCount = GetString(5)
            data.busCBUCount = GetString(5)
            data.busOtherCount = GetString(5)
            data.busFacilityBoxCount = GetString(5)
            data.busContractBoxCount = GetString(5)
            data.busDetachedBoxCount = GetString(5)
            data.busNPUCount = GetString(5)
            data.busCallerServiceBoxCount = GetString(5)
            data.busRemittanceBoxCount = GetString(5)
            data.busContestBoxCount = GetString(5)
            data.busOtherBoxCount = GetString(5)
            data.resCentralizedCount = GetString(5)
            data.resCurbCount = GetString(5)
            data.resCBUCount = GetString(5)
            data.resOtherCount = GetString(5)
            data.resFacilityBoxCount = GetString(5)
            data.resContractBoxCount = GetString(5)
            data.resDetachedBoxCount = GetString(5)
            data.resNPUCount = GetString(5)
            data.resCallerServiceBoxCount = GetString(5)
            data.resRemittanceBoxCount = GetString(5)
            data.resContestBoxCount = GetString(5)
            data.resOtherBoxCount = GetString(5)
            data.GDCount = GetString(5)
            data.posbusCentralizedCount = GetString(5)
            data.posbusCurbCount = GetString(5)
            data.posbusCBUCount = GetString(5)
            data.posbusOtherCount = GetString(5)
            data.posbusFacilityBoxCount = GetString(5)
            data.posbusContractBoxCount = GetString(5)
            data.posbusDetachedBoxCount = GetString(5)
            data.posbusNPUCount = GetString(5)
            data.posbusCallerServiceBoxCount = GetString(5)
            data.posbusRemittanceBoxCount = GetString(5)
            data.posbusContestBoxCount = GetString(5)
            data.posbusOtherBoxCount = GetString(5)
            data.posresCentralizedCount = GetString(5)
            data.posresCurbCount = GetString(5)
            data.posresCBUCount = GetString(5)
            data.posresOtherCount = GetString(5)
            data.posresFacilityBoxCount = GetString(5)
            data.posresContractBoxCount = GetString(5)
            data.posresDetachedBoxCount = GetString(5)
            data.posresNPUCount = GetString(5)
            data.posresCallerServiceBoxCount = GetString(5)
            data.posresRemittanceBoxCount = GetString(5)
            data.posresContestBoxCount = GetString(5)
            data.posresOtherBoxCount = GetString(5)
            data.posGDCount = GetString(5)
            data.schemeDropBusiness = GetString(5)
            data.schemeActiveBusiness = GetString(5)
            data.schemeActiveResidential = GetString(5)
            data.financeNumber = GetString(6)
            data.stateAbbrev = GetString(2)
            data.countyCode = GetString(3)
            data.municipalityCityStateKey = GetString(6)
            data.preferredLastLineCityStateKey = GetString(6)

            Return data
        End Function
    End Class

    ''' <summary>
    ''' Compact per-route record: nine ASCII bytes of ZIP plus route, two 16-bit address counts and
    ''' two 32-bit counters of pieces sorted in the current mailing. It serves both as the
    ''' delstats.txt disk record and as the in-memory entry that AddSortPieces updates.
    ''' </summary>
    Public Class DiskSmallDeliveryStatisticsProduct
        Public Sub New()
            Me.carrierRoute = String.Empty
            Me.sumResidential = 0
            Me.sumBusiness = 0
            Me.sumSortResPieces = 0
            Me.sumSortBusPieces = 0
        End Sub
        Public Property carrierRoute() As String
        Public Property sumResidential() As UInt16
        Public Property sumBusiness() As UInt16
        Public Property sumSortResPieces() As UInt32
        Public Property sumSortBusPieces() As UInt32
        ''' <summary>
        ''' Return the total bytes that would be occupied by a DiskSmallDeliveryStatisticsProduct
        ''' </summary>
        Public Shared Function SizeOf() As Integer
            ' 21 bytes per record. LoadDelStat divides the file length by this, so a 215-byte file
            ' yields 10 records and its last 5 bytes are never read.
            Return 9 + 2 + 2 + 4 + 4
        End Function

        Public Shared Function FromBytes(data() As Byte) As DiskSmallDeliveryStatisticsProduct
            If data Is Nothing OrElse data.Length < SizeOf() Then
                Throw New ArgumentException("Byte array too small; expected at least " & SizeOf().ToString())
            End If

            Dim deliveryStatisticsProduct As New DiskSmallDeliveryStatisticsProduct()
            Dim iOffset As Integer = 0

            ' Only NUL padding is trimmed, matching the zero fill ToBytes leaves after a route
            ' shorter than nine characters; trailing spaces stay part of the key.
            deliveryStatisticsProduct.carrierRoute = Encoding.ASCII.GetString(data, iOffset, 9).TrimEnd(ControlChars.NullChar)
            iOffset += 9

            ' The counts sit at fixed offsets 9, 11, 13 and 17, in the same order ToBytes writes
            ' them.
            deliveryStatisticsProduct.sumResidential = ReadUInt16LE(data, iOffset)
            iOffset += 2

            deliveryStatisticsProduct.sumBusiness = ReadUInt16LE(data, iOffset)
            iOffset += 2

            deliveryStatisticsProduct.sumSortResPieces = ReadUInt32LE(data, iOffset)
            iOffset += 4

            deliveryStatisticsProduct.sumSortBusPieces = ReadUInt32LE(data, iOffset)
            iOffset += 4

            Return deliveryStatisticsProduct
        End Function
        ''' <summary>
        ''' Writes the data into a byte-array in LE format
        ''' </summary>
        Public Function ToBytes() As Byte()
            ' A new array starts zeroed, which provides the padding after short routes.
            Dim bytes = New Byte(SizeOf() - 1) {}
            Dim offset As Integer = 0

            ' Encode carrierRoute as ASCII, truncate or pad to 9 bytes
            Dim crBytes As Byte() = Encoding.ASCII.GetBytes(If(Me.carrierRoute, String.Empty))
            ' Routes longer than nine bytes are cut. For example, "12345C01" fills eight bytes and
            ' leaves the ninth as 0, which FromBytes trims away again.
            Dim carrierRouteLength As Integer = Math.Min(9, crBytes.Length)
            Array.Copy(crBytes, 0, bytes, offset, carrierRouteLength)
            ' The offset always advances a full nine bytes, whatever length was copied, keeping
            ' the counts at fixed positions.
            offset += 9

            ' sumResidential (2 bytes, LE)
            WriteUInt16LE(Me.sumResidential, bytes, offset)
            offset += 2

            ' sumBusiness (2 bytes, LE)
            WriteUInt16LE(Me.sumBusiness, bytes, offset)
            offset += 2

            ' sumSortResPieces (4 bytes, LE)
            WriteUInt32LE(Me.sumSortResPieces, bytes, offset)
            offset += 4

            ' sumSortBusPieces (4 bytes, LE)
            WriteUInt32LE(Me.sumSortBusPieces, bytes, offset)
            offset += 4

            Return bytes
        End Function
    End Class

    ''' <summary>
    ''' County record layout: a 5-character ZIP followed by a county name of up to MAXCOUNTYLENGTH
    ''' characters.
    ''' </summary>
    Public Class DiskSmallDeliveryStatisticsCountyProduct
        Public Sub New()
            Me.zip = String.Empty
            Me.county = String.Empty
        End Sub
        Public Property zip() As String
        Public Property county() As String

        ''' <summary>
        ''' return the total bytes that would be occupied by a delstatcounty.txt record
        ''' </summary>
        Public Shared Function SizeOf() As Integer
            Return 5 + MAXCOUNTYLENGTH
        End Function
    End Class

    ''' <summary>
    ''' Returns the matching DiskSmallDeliveryStatisticsProduct for the carrier-route provided
    ''' </summary>
    ''' <param name="carrierRoute">Request carrier-route. Partial names are OK, from ZIP through the CR digit</param>
    ''' <remarks>This function searches the data[] array using a binary search, since the array is sorted by carrier</remarks>
    Public Function FindEntry(carrierRoute As String) As DiskSmallDeliveryStatisticsProduct

        ' With no data loaded there is no match. The key is cut to nine characters because the
        ' comparer looks at no more than that prefix; for example, "12345C001XYZ" searches for
        ' "12345C001".
        If data Is Nothing Then Return Nothing
        Dim discKey = New DiskSmallDeliveryStatisticsProduct() With
            {.carrierRoute = carrierRoute.Substring(0, Math.Min(9, carrierRoute.Length))}
        ' Array.BinarySearch returns a negative value when nothing matches. Results are correct
        ' only if data is ordered by this same comparer: the raw-file path sorts before saving,
        ' and the delstats.txt path takes the file's order as it is.
        Dim recNum As Integer = Array.BinarySearch(data, discKey, New DiskSmallDeliveryStatisticsProductComparer())
        If recNum >= 0 Then Return data(recNum)
        Return Nothing
    End Function

    ''' <summary>
    ''' Orders records by ordinal comparison of at most the first nine characters of carrierRoute,
    ''' so culture settings cannot change the order. LoadDelStat sorts with it and FindEntry
    ''' searches with it, which keeps the two consistent.
    ''' </summary>
    Private Class DiskSmallDeliveryStatisticsProductComparer
        Implements IComparer(Of DiskSmallDeliveryStatisticsProduct)
        Public Function Compare(arg1 As DiskSmallDeliveryStatisticsProduct, arg2 As DiskSmallDeliveryStatisticsProduct) As Integer _
        Implements IComparer(Of DiskSmallDeliveryStatisticsProduct).Compare
            Return String.Compare(arg1.carrierRoute, 0, arg2.carrierRoute, 0, 9, StringComparison.Ordinal)
        End Function
    End Class

    Private dLDSPmap As New Dictionary(Of String, Long)

    ''' <summary>
    ''' instantiate the class [presumably for subsequent use]
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Lookups made before a successful load see Nothing and report no match.
        data = Nothing
        cdata = Nothing
    End Sub

    ''' <summary>
    ''' load the delivery stastics file (delstats.txt)
    ''' </summary>
    ''' <param name="filePath">path to the directory that contains delstats.txt (cannot contain trailing "\")</param>
    ''' <returns>True if successful, false otherwise</returns>
    Public Function Load(filePath As String) As Boolean
        ' The county step runs only after the delivery statistics load succeeds, and True requires
        ' both steps to succeed.
        Dim sRetval As Boolean
        sRetval = LoadDelStat(filePath)
        If sRetval Then sRetval = LoadCounty(filePath)
        Return sRetval
    End Function
    ''' <summary>
    ''' load the delivery statistics file
    ''' </summary>
    ''' <param name="filePath">path to directory that contains delstats.txt (can not include a trailing \)</param>
    ''' <returns>True if successful; False otherwise</returns>
    Public Function LoadDelStat(filePath As String) As Boolean
        ' result also serves as a format flag: True means the summary delstats.txt was found, and
        ' False means falling back to the raw delstat.txt, which will be converted.
        Dim result As Boolean = True
        Dim carrierFileName As String = Path.Combine(filePath, "delstats.txt")
        Dim tempData = New List(Of DiskSmallDeliveryStatisticsProduct)()

        If Not File.Exists(carrierFileName) Then
            carrierFileName = Path.Combine(filePath, "delstat.txt")
            result = False
            ' With neither file present, nothing changes and data keeps any earlier contents.
            If Not File.Exists(carrierFileName) Then Return False
        End If

        Try
            Using fs = New FileStream(carrierFileName, FileMode.Open, FileAccess.Read)
                Dim len = fs.Length ' the delstats file is in random order as it comes from the vendor
                If result Then ' new(sorted delstats.txt)-format
                    Dim data_size As Integer = DiskSmallDeliveryStatisticsProduct.SizeOf()
                    ' Integer division drops any partial trailing record.
                    Dim recordCount As Long = len \ data_size
                    For i As Long = 1 To recordCount
                        Dim buf = New Byte(data_size - 1) {}
                        ' A short read ends the load with False; the Using block still closes the
                        ' file, and data is left as it was.
                        If fs.Read(buf, 0, data_size) < data_size Then Return False
                        Dim p = DiskSmallDeliveryStatisticsProduct.FromBytes(buf)
                        tempData.Add(p)
                    Next
                Else ' old (raw) delstat.txt
                    Dim data_size As Integer = DiskLargeDeliveryStatisticsProduct.SizeOf()
                    ' Accumulate a temp class using ZIP and carrier-route to total the counts over all update key numbers for
                    ' a given carrier-route so we have one record per carrier-route in delstats (original) format
                    Dim dLDSPmap As New Dictionary(Of String, Integer) ' maps carrier-route to position in tempData
                    ' Unlike the summary path, a partial last record here just ends the loop
                    ' instead of failing the load.
                    Do While fs.Position < fs.Length
                        Dim buf = New Byte(data_size - 1) {}
                        If fs.Read(buf, 0, data_size) < data_size Then Exit Do
                        Dim dLDSP As DiskLargeDeliveryStatisticsProduct = DiskLargeDeliveryStatisticsProduct.FromBytes(buf)
                        ' Records with any other action code are skipped.
                        If dLDSP.actionCode = "A"c Then
                            'add all the counts to temp data
                            Dim zipcr As String = (dLDSP.zip.PadRight(5)).Substring(0, 5) & (dLDSP.carrierRouteId.PadRight(4)).Substring(0, 4)
                            ' The business and residential totals are each the sum of twelve
                            ' category counts parsed by GetAnyShort. The pos counts are not used,
                            ' and the sort counters start at 0.
                            Dim dsp As New DiskSmallDeliveryStatisticsProduct() With
                                {
                                    .carrierRoute = zipcr.Substring(0, 9),
                                    .sumBusiness = CShort(GetAnyShort(dLDSP.busCentralizedCount) + GetAnyShort(dLDSP.busCurbCount) + GetAnyShort(dLDSP.busCBUCount) + GetAnyShort(dLDSP.busOtherCount) + _
                                    GetAnyShort(dLDSP.busFacilityBoxCount) + GetAnyShort(dLDSP.busContractBoxCount) + GetAnyShort(dLDSP.busDetachedBoxCount) + GetAnyShort(dLDSP.busNPUCount) + _
                                    GetAnyShort(dLDSP.busCallerServiceBoxCount) + GetAnyShort(dLDSP.busRemittanceBoxCount) + GetAnyShort(dLDSP.busContestBoxCount) + GetAnyShort(dLDSP.busOtherBoxCount)),
                                    .sumResidential = CShort(GetAnyShort(dLDSP.resCentralizedCount) + GetAnyShort(dLDSP.resCurbCount) + GetAnyShort(dLDSP.resCBUCount) + GetAnyShort(dLDSP.resOtherCount) + _
                                    GetAnyShort(dLDSP.resFacilityBoxCount) + GetAnyShort(dLDSP.resContractBoxCount) + GetAnyShort(dLDSP.resDetachedBoxCount) + GetAnyShort(dLDSP.resNPUCount) + _
                                    GetAnyShort(dLDSP.resCallerServiceBoxCount) + GetAnyShort(dLDSP.resRemittanceBoxCount) + GetAnyShort(dLDSP.resContestBoxCount) + GetAnyShort(dLDSP.resOtherBoxCount)),
                                    .sumSortResPieces = 0, .sumSortBusPieces = 0
                                }
                            ' Several raw records can share one key. The map holds the list index
                            ' of the first such record, so later counts are added onto it, leaving
                            ' one entry per key.
                            If dLDSPmap.ContainsKey(zipcr) Then
                                Dim i As Integer = dLDSPmap(zipcr)
                                tempData(i).sumBusiness += dsp.sumBusiness
                                tempData(i).sumResidential += dsp.sumResidential
                            Else
                                dLDSPmap(zipcr) = tempData.Count
                                tempData.Add(dsp)
                            End If
                        End If

                    Loop
                End If
            End Using

            ' Sorting with the search comparer makes the list ready for FindEntry. Writing it to
            ' delstats.txt lets the next LoadDelStat take the summary path, and every sort counter
            ' in that file is 0.
            If Not result Then ' the raw delstat.txt file is unsorted, so sort the accumulated records and save them as delstats.txt to save time on later loads
                tempData.Sort(New DiskSmallDeliveryStatisticsProductComparer())
                Dim carrierSortFileName As String = Path.Combine(filePath, "delstats.txt")
                ' FileMode.Create replaces any existing delstats.txt. A failure here drops into
                ' the Catch, and the load returns False without replacing data.
                Using fs = New FileStream(carrierSortFileName, FileMode.Create, FileAccess.Write)
                    For Each dsp In tempData
                        Dim b() As Byte = dsp.ToBytes()
                        fs.Write(b, 0, b.Length)
                    Next
                End Using
            End If

            ' data and records are replaced only after every step above has succeeded, so a failed
            ' load leaves the previous statistics in place.
            data = tempData.ToArray()
            records = tempData.Count
            Return True

        Catch ex As Exception
            ' Any exception, whether from I/O, parsing or conversion, is reported only as False.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clear all sort statistics. should be called before a new mailing is loaded and will allow 
    ''' the processing to reach ECR thresholds again
    ''' </summary>
    Public Sub ClearUserListStatistics()
        ' Only the per-mailing counters are reset; the address counts from the file stay, so rate
        ' checks for the next mailing start from zero pieces.
        If data IsNot Nothing Then
            For i As Integer = 0 To records - 1
                data(i).sumSortResPieces = 0
                data(i).sumSortBusPieces = 0
            Next
        End If
    End Sub
    ''' <summary>
    ''' load the county code file (delstatcounty.txt)
    ''' </summary>
    ''' <param name="filePath">path to directory that contains delstatcounty.txt (can not include a trailing \)</param>
    ''' <returns>True if successful; False otherwise</returns>
    Private Function LoadCounty(filePath As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' does a valid zip+c/r exist?
    ''' </summary>
    ''' <param name="carrierRoute">first nine characters of zip+4+carrier route</param>
    ''' <returns>true if ZIP+CR is found in the delivery statistics file, else false</returns>
    ''' <remarks>carrierRoute is generally extracted from a live mailing</remarks>
    Public Function DoesZIPCRexist(carrierRoute As String) As Boolean
        ' Uses the same nine-character match as FindEntry.
        Return (FindEntry(carrierRoute) IsNot Nothing)
    End Function


    ''' <summary>
    ''' teturns the number of residential addresses in the carrier-route defined by first nine characters of a carrire route object
    ''' </summary>
    ''' <returns>number residential addressess if ZIP+CR is found in the delivery statistics file, else 0</returns>
    Public Function FindResidential(carrierRoute As String) As UInt16
        ' An unknown route and an unloaded table both give 0.
        Dim delStat = FindEntry(carrierRoute)
        If delStat Is Nothing Then Return 0
        Return delStat.sumResidential
    End Function

    ''' <summary>
    ''' Gives the total address count that serves as the 75% denominator in the rate checks, or 0
    ''' for an unknown route.
    ''' </summary>
    Public Function DeliveryStatisticsfindTotalAddress(carrierRoute As String) As UInt16
        Dim delStat = FindEntry(carrierRoute)
        If delStat Is Nothing Then Return 0
        Return delStat.sumResidential + delStat.sumBusiness
    End Function

    ''' <summary>
    ''' Returns the running total that AddSortPieces has built up since the last
    ''' ClearUserListStatistics.
    ''' </summary>
    Public Function DeliveryStatisticsfindSortResPieces(carrierRoute As String) As UInt64
        Dim delStat = FindEntry(carrierRoute)
        If delStat Is Nothing Then Return 0
        Return delStat.sumSortResPieces
    End Function

    Public Function DeliveryStatisticsfindSortBusPieces(carrierRoute As String) As UInt64
        Dim delStat = FindEntry(carrierRoute)
        If delStat Is Nothing Then Return 0
        Return delStat.sumSortBusPieces

    End Function
    ''' <summary>
    ''' Adds to the shared record inside data, so later FindRateLevel calls for the same route see
    ''' the growing totals. Pieces for an unknown route are dropped.
    ''' </summary>
    Public Sub AddSortPieces(carrierRoute As String, resPieces As UInt32, busPieces As UInt32)
        Dim delStat = FindEntry(carrierRoute)
        If delStat IsNot Nothing Then
            delStat.sumSortResPieces += resPieces
            delStat.sumSortBusPieces += busPieces
        End If
    End Sub

    ''' <summary>
    ''' Chooses a rate-level code from the pieces accumulated so far. The route's percentage tests
    ''' run first, then the piece-count tiers of FindRateLevelHD; an unknown route gets ECRLOT.
    ''' </summary>
    Public Function FindRateLevel(ByRef soptions As USSortOptions, carrierRoute As String) As String
        Dim delStat = FindEntry(carrierRoute)

        If delStat Is Nothing Then Return "ECRLOT"

        ' Check per-CR rate level thresholds first
        If delStat.sumResidential > 0 Then

            ' Returns ECRWSS when sorted residential pieces reach 90% of residential addresses.
            ' For example, 200 residential addresses need at least 180 pieces (18000 >= 18000).
            If CLng(delStat.sumSortResPieces) * 100 >= delStat.sumResidential * 90 Then
                Return "ECRWSS"
            End If

            ' Otherwise returns ECRWSS when all sorted pieces reach 75% of all addresses. For
            ' example, 200 residential and 40 business addresses need 180 pieces in total (18000
            ' >= 18000). Both tests are skipped when the route has no residential addresses.
            If CLng((CUInt(delStat.sumSortResPieces) + delStat.sumSortBusPieces)) * 100 >= 75 * (delStat.sumBusiness + delStat.sumResidential) Then
                Return "ECRWSS"
            End If
        End If

        'otherwise check by ZIP-level inventory (i.e. have we hit the ECR thresholds?)
        Return FindRateLevelHD(soptions, delStat, carrierRoute)
    End Function
    ''' <summary>
    ''' Applies piece-count tiers to the accumulated totals: 300 or more gives ECRWSHP unless
    ''' MailClass is 102, 125 or more gives ECRWSH, and anything less gives ECRLOT. For example, 300
    ''' pieces with mail class 102 get ECRWSH. dsr is ByRef, so a Nothing argument is replaced by
    ''' the record found for the caller.
    ''' </summary>
    Public Function FindRateLevelHD(ByRef soptions As USSortOptions, ByRef dsr As DiskSmallDeliveryStatisticsProduct, carrierRoute As String) As String
        If dsr Is Nothing Then
            dsr = FindEntry(carrierRoute)
            If dsr Is Nothing Then Return "ECRLOT"
        End If

        If (dsr.sumSortResPieces + dsr.sumSortBusPieces) >= 300 AndAlso soptions.MailClass <> 102 Then
            Return "ECRWSHP"
        ElseIf (dsr.sumSortResPieces + dsr.sumSortBusPieces) >= 125 Then
            Return "ECRWSH"
        Else
            Return "ECRLOT"
        End If
    End Function
    ''' <summary>
    ''' Follows the same decision steps as FindRateLevel and FindRateLevelHD, but uses the piece
    ''' totals and mailclass the caller passes in. It neither reads nor changes the stored counters.
    ''' </summary>
    Public Function CheckRateLevel(carrierRoute As String, totalResPieces As Long, totalBusPieces As Long, mailclass As Short) As String

        Dim delStat = FindEntry(carrierRoute)

        If delStat Is Nothing Then Return "ECRLOT"

        If delStat.sumResidential > 0 Then
            ' The comparison uses Double arithmetic. For example, 180 residential pieces against
            ' 200 residential addresses gives 18000 >= 18000, so the result is ECRWSS.
            If 100.0 * totalResPieces >= 90.0 * (delStat.sumResidential) Then
                Return "ECRWSS"
            End If
            If 100.0 * (totalBusPieces + totalResPieces) >= 75.0 * (delStat.sumBusiness + delStat.sumResidential) Then
                Return "ECRWSS"
            End If
        End If
        ' The tiers are reached only when both percentage tests fail or the route has no
        ' residential addresses. For example, 130 pieces on a route with 1000 residential
        ' addresses gives ECRWSH.
        If (totalBusPieces + totalResPieces) >= 300 AndAlso mailclass <> 102 Then
            Return "ECRWSHP"
        ElseIf (totalBusPieces + totalResPieces) >= 125 Then
            Return "ECRWSH"
        Else
            Return "ECRLOT"
        End If

    End Function

End Class
