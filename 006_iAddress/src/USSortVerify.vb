' Checks a job's presort sorts against its piece list and label tables, and returns the error text
' it collects. DoSortVerify first stores the SubSortDetails row count in the module field
' NUMVERIFIES. LoadSubSortDetails then uses that field as its row limit, so it must be set first.
' DoSortVerify next loads each sort's details into an array, counts the qualifying piece-list
' records, and runs five validators in a fixed order, joining their messages. Option Compare Text
' makes every = and <> string test here ignore case, so "parcels" and "5d" match.
Option Compare Text

Partial Module USSortVerify

    Private NUMVERIFIES As Integer
    Private ReadOnly countyFile As New CacheCounty
    Private ReadOnly zoneMatrix As New ZoneMatrix

    Public Sub CbCPP(ByVal value As Single)


    End Sub

    Public Function DoSortVerify(ByRef soptions As USSortOptions,
                                 ByRef mdo As EFileOptions, ByRef dtm As DTManager,
                                 ByRef cacheLabelList As CacheLabelList) As String
        Dim _ErrorFound As Boolean = False : Dim _ErrorString As String = String.Empty
        Dim fixedCounter As Integer = 0
        Dim SortErrors As String = String.Empty
        Dim fullPath As String = String.Empty
        Dim lastError As String

        Dim _SACKSPERPALLET As New Dictionary(Of String, Long)
        Dim _TRAYSPERPALLET As New Dictionary(Of String, Long)

        ' Empty or failing results are strings that begin with "F", the same prefix the
        ' validators' messages are joined under.
        NUMVERIFIES = dtm.SubSortDetails.Rows.Count
        If NUMVERIFIES = 0 Then Return "FNo sorts"

        ' A VB array bound is its upper index, so N rows give N+1 slots (0..N), and sort numbers
        ' 1..N fit directly. For example, 3 rows give slots 0-3.
        Dim sortInfos(NUMVERIFIES) As SortInfo

        For i As Integer = 0 To NUMVERIFIES
            sortInfos(i) = New SortInfo
        Next


        ' -1 comes back only when more rows are read than NUMVERIFIES allows.
        If -1 = LoadSubSortDetails(dtm, sortInfos) Then
            Return "FError loading sort details, Number of sorts exceeded expectations." & vbCrLf
        End If

        Dim _pallet As String
        Dim _5digitIs5digitpresort As Boolean = False
        Dim _ADCpltset As String


        modLabelListLookup.GetLabelListPallet(soptions, "M5DS")

        If soptions.MailClass = 102 AndAlso (soptions.Profit_nonProfit <> "PROFIT") AndAlso soptions.PercentAdvertising <= 10.0 Then
            _5digitIs5digitpresort = soptions.PercentAdvertising
        End If



        Dim _listcount As Integer = 0
        ' Mail class 103 counts records that have a ListOrder. Every other class counts records
        ' whose PRESORT is 5D, 3D, AD or MD.
        If soptions.MailClass = 103 Then
            _listcount = dtm.Addlist.AsEnumerable().Where(Function(r) Not r.IsNull("ListOrder")).Count
        Else
            _listcount = dtm.Addlist.AsEnumerable().Where(Function(r) EFI(r.Item("PRESORT")) = "5D" OrElse EFI(r.Item("PRESORT")) = "3D" _
                        OrElse EFI(r.Item("PRESORT")) = "AD" OrElse EFI(r.Item("PRESORT")) = "MD").Count()
        End If
        ' CbCPP is passed a rising value before each stage, from 0.05 up to 0.2875.
        CbCPP(0.05)
        ' Origin checks for the 3DG, ADC and NDC tray levels are taken before the Try and passed
        ' only to the tray validator.
        Dim LabelsOnTray3DG = CheckOrigin(soptions, cacheLabelList, "3DG")
        Dim LabelsOnTrayADC = CheckOrigin(soptions, cacheLabelList, "ADC")
        Dim LabelsOnTrayNDC = CheckOrigin(soptions, cacheLabelList, "NDC")

        ' The validators run in order, and each one appends its own message text. An exception
        ' skips the remaining validators but keeps the messages already gathered, and adds one "F"
        ' line with its text.
        Try
            'get sort labels vs list count and labels vs tray labels

            CbCPP(0.0625)
            SortErrors &= IsValidSortDetails(dtm, soptions, mdo, _listcount)
            CbCPP(0.075)
            SortErrors &= IsValidTableAssociation(dtm, soptions)
            CbCPP(0.0875)
            SortErrors &= IsValidBundleInfo(dtm, cacheLabelList, soptions, _listcount, sortInfos)
            CbCPP(0.1)
            SortErrors &= IsValidTrayInfo(dtm, cacheLabelList, soptions, LabelsOnTray3DG, LabelsOnTrayADC, LabelsOnTrayNDC, sortInfos)
            CbCPP(0.2875)
            SortErrors &= IsValidMinMax(dtm, soptions)

        Catch ex As Exception
            SortErrors &= "FError verifying sort: " & ex.Message & vbCrLf

        End Try

        ' An empty string means every validator returned nothing.
        Return SortErrors
    End Function

    ''' <summary>
    ''' Loads the details of each sort from the SubSortDetails table into the array, indexed by sort number.
    ''' </summary>
    ''' <returns>-1 if there are more rows than expected, otherwise 1.</returns>
    Private Function LoadSubSortDetails(ByRef dtm As DTManager, ByRef sortInfos() As SortInfo) As Integer
        Dim cnt As Integer = 0
        Dim sortNumber As Integer

        For Each _row As DataRow In dtm.SubSortDetails.Rows
            cnt += 1
            ' This guards the array bound that DoSortVerify sized from the same count.
            If cnt > NUMVERIFIES Then
                Return -1   'this is here to catch a nasty bug
            End If

            ' The sortNumber column, not the row order, picks the slot. A repeated sort number
            ' overwrites the earlier row's values.
            sortNumber = modSTDRecordSetUtils.FVI(_row, "sortNumber")

            sortInfos(sortNumber).Handling = modSTDRecordSetUtils.FVI(_row, "sortType")
            sortInfos(sortNumber).PieceType = modSTDRecordSetUtils.FVS(_row, "pieceType")

            ' The plural piece type is folded to "PARCEL", and because comparison ignores case,
            ' any casing of "parcels" matches.
            If "PARCELS" = sortInfos(sortNumber).PieceType Then sortInfos(sortNumber).PieceType = "PARCEL"

            sortInfos(sortNumber).MailClass = modSTDRecordSetUtils.FVS(_row, "mailClass")
            sortInfos(sortNumber).BundleMax = modSTDRecordSetUtils.FVI(_row, "BundleMax")
            sortInfos(sortNumber).BundleMin = modSTDRecordSetUtils.FVI(_row, "BundleMin")
            sortInfos(sortNumber).EntryZip = modSTDRecordSetUtils.FVS(_row, "EntryZip")

        Next _row

        Return 1
    End Function

    ''' <summary>
    ''' returns the formatted table/group comparsion error
    ''' </summary>
    ''' <remarks>
    ''' groupType is from the VTAAddlistResults.Pallet, ie dalpallet,
    ''' </remarks>
    Private Function GetTableCompareError(ByRef results As IEnumerable(Of VTAAddlistResults), groupType As String) As String
        ' Only the last failing row's message is returned, because each failure overwrites the one
        ' before.
        GetTableCompareError = String.Empty
        For Each row In results
            ' A row passes when its count equals either the max or the min. For example, a count
            ' of 0 with max 0 passes. A count of 5 with max 0 gives "Differing number". A count of
            ' 9 with max 10 and min 8 gives the message that names the pallet.
            If row.MaxPresortPieces Is Nothing OrElse row.MinPresortPieces Is Nothing Then
                Continue For
            ElseIf row.MaxPresortPieces = row.RecordCount Then
                'good
            ElseIf row.MinPresortPieces = row.RecordCount Then
                'ok
            ElseIf row.MaxPresortPieces = 0 Then
                'sort labels exist but no addlist records
                GetTableCompareError = String.Format("Differing number of {0}s from piece list.", groupType)
            Else
                GetTableCompareError = String.Format("Pieces listed in {0} {1} differ from the same {0} in the piece list.", groupType, row.PALLET)
            End If
        Next
    End Function
End Module
