' Decides whether a sort qualifies for bundle-based pricing, maps an origin ZIP3 to a label-list
' lookup, and checks presort piece minimums. IsBundleBasedRateCode first gets a baseline verdict
' from IsBundlePricedSort, based on piece type, mail class and the tray sort's handling code. It
' then overrides that verdict for Standard, First-Class and Parcel Select pieces, using origin,
' machinability, carrier-route bundling and palletization. Both functions index the same SortInfo
' array by sort number, so the tray sort number must be a valid index. IsValidSortDetails counts
' joined address and sub-sort rows and returns an empty string on success, else a message. Option
' Compare Text makes every string comparison here case-insensitive, so "flat" matches "FLAT".
Option Compare Text

Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Text
Imports AddressMiner
Imports CANLCPRPT64
Imports System.Windows.Forms

Partial Module USSortVerify

    ''' <summary>
    ''' Compares the Class and Piece type with the Handling and Disposition for
    ''' the same sort
    ''' </summary>
    Friend Function IsBundleBasedRateCode(ByRef soptions As USSortOptions, ByVal traySortNumber As Integer, ByVal bundleSortNumber As Integer, ByVal hasZip4 As Boolean, ByVal hasCRRT As Boolean, ByVal isBundled As Boolean, ByVal isPalletized As Boolean, ByRef st_sortInfo() As SortInfo) As Boolean

        ' Cards are treated as letters throughout this function. AndAlso short-circuits, so
        ' st_sortInfo is indexed by bundleSortNumber only when hasCRRT is true, and a
        ' carrier-route bundle counts only when that bundle sort's handling is 1.
        Dim isLetter As Boolean = (soptions.PieceType = "LETTER" OrElse soptions.PieceType = "CARD"), _
            isFlat As Boolean = (soptions.PieceType = "FLAT"), _
            isParcel As Boolean = (soptions.PieceType = "PARCEL"), _
            isIrregularParcel As Boolean = (soptions.PieceType = "IRREGULARPARCEL"), _
            isBundledCRRT As Boolean = (hasCRRT AndAlso st_sortInfo(bundleSortNumber).Handling = 1)


        ' hasOrigin is true only for ZIP+4 pieces whose tray handling is 2 or 6, or 5 for flats
        ' and letters. Example: with a ZIP+4 and handling 5, a letter gets True, while a parcel
        ' falls to the Else and gets False.
        Dim hasOrigin As Boolean
        If hasZip4 Then
            If st_sortInfo(traySortNumber).Handling = 2 OrElse _
                            st_sortInfo(traySortNumber).Handling = 6 Then
                hasOrigin = True
            ElseIf isFlat AndAlso st_sortInfo(traySortNumber).Handling = 5 Then
                hasOrigin = True
            ElseIf isLetter Then
                hasOrigin = (st_sortInfo(traySortNumber).Handling = 5)
            Else
                hasOrigin = False
            End If
        Else
            hasOrigin = False
        End If

        ' Flats take machinability from the FlatDoesntQualifyMachinable option, so exactly one
        ' flag is set. Other pieces read it from tray handling: 3 is machinable, 4 is
        ' non-machinable, and any other code leaves both False.
        Dim isMachinable, isNonMachinable As Boolean
        If isFlat Then 'Flat has presort machinable
            If soptions.FlatDoesntQualifyMachinable Then
                isNonMachinable = True
                isMachinable = False
            Else
                isNonMachinable = False
                isMachinable = True
            End If
        Else 'prep for parcel sorts
            isMachinable = (st_sortInfo(traySortNumber).Handling = 3)
            isNonMachinable = (st_sortInfo(traySortNumber).Handling = 4)
        End If

        Dim isFirstClass As Boolean = (soptions.MailClass = 100)
        Dim isStandard As Boolean = (soptions.MailClass = 101)
        Dim isParcelSelect As Boolean = (soptions.MailClass = 102)
        Dim isParcelReturn As Boolean = (soptions.MailClass = 103)

        ' Each branch below may overwrite this baseline. Any class or piece type not matched below
        ' keeps it unchanged, for example Parcel Return, or an irregular parcel outside Standard.
        Dim isBundlePriced As Boolean = IsBundlePricedSort(soptions, traySortNumber, st_sortInfo)

        'USPS has already elimated Original sorts, and Origin Sort levels 
        '(ex: 3rd digit, SCF) are implied into the Destination sorts
        If isStandard Then

            ' Standard flats are bundle priced if carrier-route bundling, origin or palletization
            ' holds; only when none holds is the result False.
            If isFlat Then
                If isBundledCRRT Then
                    isBundlePriced = True
                ElseIf hasOrigin Then
                    isBundlePriced = True
                ElseIf isPalletized Then
                    isBundlePriced = True
                Else
                    isBundlePriced = False
                End If
            ElseIf isLetter Then
                ' Order matters for Standard letters: a carrier-route bundle wins over origin, and
                ' origin wins over machinability. If nothing matches, for example handling 1 with
                ' no ZIP+4 and no CRRT, the baseline from IsBundlePricedSort is kept.
                If isBundledCRRT Then
                    isBundlePriced = True
                ElseIf hasOrigin Then
                    isBundlePriced = False
                ElseIf isMachinable Then
                    isBundlePriced = False
                ElseIf isNonMachinable Then
                    isBundlePriced = True
                End If
            ElseIf isParcel Then
                If isBundledCRRT Then
                    isBundlePriced = True
                Else
                    isBundlePriced = False
                End If
            ElseIf isIrregularParcel Then
                isBundlePriced = False
            End If

        ElseIf isFirstClass Then
            ' A forced TRAY sort without bundling disqualifies First-Class flats; every other
            ' case, with or without origin, is bundle priced.
            If isFlat Then
                If (soptions.ForceSortType = "TRAY" AndAlso Not isBundled) Then
                    isBundlePriced = False
                ElseIf hasOrigin Then
                    isBundlePriced = True
                Else
                    isBundlePriced = True
                End If

            ElseIf isLetter Then
                ' Both branches give False, so First-Class letters always end unbundled here
                ' regardless of origin.
                If hasOrigin Then
                    isBundlePriced = False
                Else
                    isBundlePriced = False
                End If

            ElseIf isParcel Then
                isBundlePriced = False

            End If

        ElseIf isParcelSelect Then
            ' Parcel Select flats follow the same TRAY rule as First-Class flats; other Parcel
            ' Select piece types keep the baseline.
            If isFlat Then
                If (soptions.ForceSortType = "TRAY" AndAlso Not isBundled) Then
                    isBundlePriced = False
                Else
                    isBundlePriced = True
                End If

            End If

        End If

        Return isBundlePriced
    End Function
    ''' <summary>
    ''' Starts from True and picks a verdict from the sort's handling code, where 1 is isOrig, 2
    ''' isOrigADC, 3 isOrigNDC, 4 isOrigSCF, 5 isADC and 6 isNDC. Any piece type, mail class and
    ''' handling combination not listed records an error and forces False.
    ''' </summary>
    Private Function IsBundlePricedSort(ByRef soptions As USSortOptions, ByVal sortNumber As Integer, ByRef st_sortInfo() As SortInfo) As Boolean
        Dim isCard As Boolean = (soptions.PieceType = "CARD")
        Dim isLetter As Boolean = (soptions.PieceType = "LETTER")
        Dim isFlat As Boolean = (soptions.PieceType = "FLAT")
        Dim isParcel As Boolean = (soptions.PieceType = "PARCEL")
        Dim isIrregularParcel As Boolean = (soptions.PieceType = "IRREGULARPARCEL")

        Dim isOrig As Boolean = (st_sortInfo(sortNumber).Handling = 1)
        Dim isOrigADC As Boolean = (st_sortInfo(sortNumber).Handling = 2)
        Dim isOrigNDC As Boolean = (st_sortInfo(sortNumber).Handling = 3)
        Dim isOrigSCF As Boolean = (st_sortInfo(sortNumber).Handling = 4)
        Dim isADC As Boolean = (st_sortInfo(sortNumber).Handling = 5)
        Dim isNDC As Boolean = (st_sortInfo(sortNumber).Handling = 6)

        Dim isFirstClass As Boolean = (soptions.MailClass = 100)
        Dim isStandard As Boolean = (soptions.MailClass = 101)
        Dim isParcelSelect As Boolean = (soptions.MailClass = 102)
        Dim isParcelReturn As Boolean = (soptions.MailClass = 103)

        Dim traySort As Boolean = (soptions.ForceSortType = "TRAY")
        ' Only the length of this builder is used at the end; its text is never returned to the
        ' caller.
        Dim errorString As New System.Text.StringBuilder("")
        Dim isBundlePriced As Boolean = True

        ' Letters have no entry for handling 5 or 6, so those codes always end False. First-Class
        ' letters also reject handling 1, and Parcel Return letters fall to Invalid Mail Class.
        If (isLetter OrElse isCard) Then 'letters
            If isFirstClass Then
                If isOrigADC Then 'Presorted tray, FC does not qualify for CRRT rate
                    isBundlePriced = False
                ElseIf isOrigNDC Then
                    isBundlePriced = False
                ElseIf isOrigSCF Then 'Presorted tray, FC does not qualify for CRRT rate
                    isBundlePriced = False
                Else
                    errorString.AppendLine("Invalid handling")
                End If

            ElseIf isStandard Then
                If isOrig Then
                    isBundlePriced = False
                ElseIf isOrigADC Then
                    isBundlePriced = False
                ElseIf isOrigNDC Then
                    isBundlePriced = False
                ElseIf isOrigSCF Then
                    isBundlePriced = False
                Else
                    errorString.AppendLine("Invalid handling")
                End If

            ElseIf isParcelSelect Then
                If isOrig Then
                    isBundlePriced = True
                ElseIf isOrigADC Then
                    isBundlePriced = False
                ElseIf isOrigNDC OrElse isOrigSCF Then
                    isBundlePriced = True
                Else
                    errorString.AppendLine("Invalid handling")
                End If

            Else
                errorString.AppendLine("Invalid Mail Class")
            End If

        ElseIf isFlat Then
            ' The TRAY test comes before handling, so First-Class flats in a tray sort are False
            ' even with a valid code. Handling 1 or 6 is unmatched and also ends False.
            If isFirstClass Then
                If traySort Then
                    isBundlePriced = False
                ElseIf isOrigADC Then 'Presorted tray, FC does not qualify for CRRT rate
                    isBundlePriced = True
                ElseIf isOrigNDC OrElse isOrigSCF Then 'Presorted tray, FC does not qualify for CRRT rate
                    isBundlePriced = True
                ElseIf isADC Then 'Presorted tray, FC does not qualify for CRRT rate
                    isBundlePriced = True
                Else
                    errorString.AppendLine("Invalid handling")
                End If

            ElseIf isStandard Then
                ' For Standard flats only handling 3 or 4 gives False; 1, 2, 5 and 6 give True,
                ' and any other code is an error.
                If isOrig Then
                    isBundlePriced = True
                ElseIf isOrigADC Then
                    isBundlePriced = True
                ElseIf isOrigNDC OrElse isOrigSCF Then
                    isBundlePriced = False
                ElseIf isADC Then
                    isBundlePriced = True
                ElseIf isNDC Then
                    isBundlePriced = True
                Else
                    errorString.AppendLine("Invalid handling")
                End If

            ElseIf isParcelSelect Then
                ' Each listed handling gives False under a forced TRAY sort and True otherwise;
                ' codes outside 1 to 6 end False either way.
                If traySort Then
                    If isOrig Then
                        isBundlePriced = False
                    ElseIf isOrigADC Then
                        isBundlePriced = False
                    ElseIf isOrigNDC OrElse isOrigSCF Then
                        isBundlePriced = False
                    ElseIf isADC Then
                        isBundlePriced = False
                    ElseIf isNDC Then
                        isBundlePriced = False
                    Else
                        errorString.AppendLine("Invalid handling")
                    End If
                Else
                    If isOrig Then
                        isBundlePriced = True
                    ElseIf isOrigADC Then
                        isBundlePriced = True
                    ElseIf isOrigNDC OrElse isOrigSCF Then
                        isBundlePriced = True
                    ElseIf isADC Then
                        isBundlePriced = True
                    ElseIf isNDC Then
                        isBundlePriced = True
                    Else
                        errorString.AppendLine("Invalid handling")
                    End If
                End If

            ElseIf isParcelReturn Then
                ' Parcel Return flats accept handling 1 through 5; handling 6 is unmatched and
                ' ends False.
                If isOrig Then
                    isBundlePriced = True
                ElseIf isOrigADC Then
                    isBundlePriced = True
                ElseIf isOrigNDC OrElse isOrigSCF Then
                    isBundlePriced = True
                ElseIf isADC Then
                    isBundlePriced = True
                Else
                    errorString.AppendLine("Invalid handling")
                End If

            Else
                errorString.AppendLine("Invalid Mail Class")
            End If

        ElseIf isParcel Then
            ' First-Class and Standard parcels accept only handling 3 or 4, both False. Parcel
            ' Return parcels are True for any handling, and Parcel Select parcels fall to Invalid
            ' Mail Class.
            If isFirstClass Then
                If isOrigNDC OrElse isOrigSCF Then
                    isBundlePriced = False
                Else
                    errorString.AppendLine("Invalid handling")
                End If

            ElseIf isStandard Then
                If isOrigNDC OrElse isOrigSCF Then
                    isBundlePriced = False
                Else
                    errorString.AppendLine("Invalid handling")
                End If

            ElseIf isParcelReturn Then
                isBundlePriced = True

            Else
                errorString.AppendLine("Invalid Mail Class")
            End If

        ElseIf isIrregularParcel Then
            ' Standard irregular parcels are True only for handling 1 and False for 3 or 4; Parcel
            ' Return is True for any handling.
            If isStandard Then
                If isOrig Then
                    isBundlePriced = True
                ElseIf isOrigNDC OrElse isOrigSCF Then
                    isBundlePriced = False
                Else
                    errorString.AppendLine("Invalid handling")
                End If
            ElseIf isParcelReturn Then
                isBundlePriced = True

            Else
                errorString.AppendLine("Invalid Mail Class")
            End If
        Else
            errorString.AppendLine("Invalid Piece Type")
        End If

        ' A non-zero length converts to True, so any recorded error overrides the branch result.
        ' Example: a Standard letter with handling 5 keeps the initial True but appends an error,
        ' so False is returned.
        If errorString.Length Then
            isBundlePriced = False
        End If

        Return isBundlePriced

    End Function

    ''' <summary>
    ''' Takes the first three characters of the origin ZIP, or the whole value if it has three or
    ''' fewer, so "12345" becomes "123". NDC trays use the L601 list; ADC and any other level use
    ''' L005. OrigZip must not be Nothing, since its Length is read first.
    ''' </summary>
    Public Function CheckOrigin(ByRef soptions As USSortOptions, ByRef cacheLabelList As CacheLabelList, trayLevel As String) As String
        Dim origZ3 = If(soptions.OrigZip.Length > 3, soptions.OrigZip.Substring(0, 3), soptions.OrigZip)
        Select Case trayLevel
            Case "ADC"
                Return cacheLabelList.FindAllReverseLabelListZipMappingCSV("L005", origZ3)
            Case "NDC"
                Return cacheLabelList.FindAllReverseLabelListZipMappingCSV("L601", origZ3)
            Case Else
                Return cacheLabelList.FindAllReverseLabelListZipMappingCSV("L005", origZ3)
        End Select
    End Function

    ''' <summary>
    ''' Returns an empty string when the mailing passes both checks, otherwise the text of the first
    ''' failed check.
    ''' </summary>
    Private Function IsValidSortDetails(ByRef dtm As DTManager, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, presortCount As Integer) As String


        'SEG Sort for firstclass requires minimun of 500 pieces

        Dim msg = ""
        ' Joins address rows to sub-sort rows where JobDetailsID equals sortNumber, then counts
        ' joined rows per distinct job, mail class, sort type, piece type and bundle limits.
        ' Because bundle limits are part of the key, one job can yield several groups with
        ' separate counts.
        Dim query = From a In dtm.Addlist _
                    Join s In dtm.SubSortDetails _
                    On a.Field(Of Integer)("JobDetailsID") Equals s.Field(Of Integer)("sortNumber") _
                    Group s By JobDetailsID = a.Field(Of Integer)("JobDetailsID"), _
                             MailClass = s.Field(Of String)("mailClass"), _
                             SortType = s.Field(Of Integer)("sortType"), _
                             PieceType = s.Field(Of String)("pieceType"), _
                             BundleMin = s.Field(Of Integer)("BundleMin"), _
                             BundleMax = s.Field(Of Integer)("BundleMax") _
                           Into Group _
                    Select New DTManager.ValidSortDetailSummary With { _
                        .JobDetailsID = JobDetailsID, _
                        .MailClass = MailClass, _
                        .SortType = SortType, _
                        .PieceType = PieceType, _
                        .BundleMin = BundleMin, _
                        .BundleMax = BundleMax, _
                        .Cnt = Group.Count()}

        ' The First-Class test uses the class from soptions, not each group's MailClass. It stops
        ' at the first sort type 3 or 4 group under 500, so a group with Cnt 499 returns at once
        ' and the check below never runs.
        For Each rw In query
            If soptions.MailClass = 100 AndAlso (rw.SortType = 3 OrElse rw.SortType = 4) Then
                If rw.Cnt < 500 Then
                    msg = "First Class Presorted pieces do not meet the minimum of 500 pieces required." & Environment.NewLine
                    Return msg
                End If
            End If
        Next

        ' With class 103, a presortCount of 299 and SEG_FullService "F" (or "f", under text
        ' comparison), the message is set; at 300 or more it stays empty.
        If soptions.MailClass = 103 AndAlso presortCount < 300 AndAlso mdo.SEG_FullService = "F" Then
            msg = "Bound Printed Matter full service is not permitted for non-presorted mailing (less than 300 pieces total)."
        End If

        Return msg

    End Function

    ''' <summary>
    ''' One joined row keyed by sort, pallet, tray and bundle number; PresortPieces is nullable, so
    ''' a row can carry no presort count.
    ''' </summary>
    Private Class VTAAddlistJoinedValues
        Property SortNumber As Integer
        Property PALLET As Integer
        Property TRAY_NUM As Integer
        Property BundleNum As Integer
        Property PresortPieces As Integer?
    End Class

    ''' <summary>
    ''' Carries the same four keys as VTAAddlistJoinedValues, plus nullable maximum and minimum
    ''' presort counts and a record count.
    ''' </summary>
    Private Class VTAAddlistResults
        Property SortNumber As Integer
        Property PALLET As Integer
        Property TRAY_NUM As Integer
        Property BundleNum As Integer
        Property MaxPresortPieces As Integer?
        Property MinPresortPieces As Integer?
        Property RecordCount As Integer
    End Class

    ''' <summary>
    ''' Bundle-level row carrying its pallet, tray, destination, piece count, weight and thickness
    ''' together.
    ''' </summary>
    Private Class ValidMinMaxResult
        Property PalletID As Integer
        Property TrayNum As Integer
        Property BundleNum As Integer
        Property BunType As String
        Property PkgDest As String
        Property PresortPieces As Integer
        Property Courtesy As String
        Property BundleWeight As Double
        Property BundleThickness As Double
    End Class

    ''' <summary>
    ''' Pairs a tray level and package destination with a presort piece count.
    ''' </summary>
    Private Class TrayDestPieces
        Property TrayLevel As String
        Property PkgDest As String
        Property PresortPieces As Integer
    End Class

    Private Class VBIQualReportSubQuery
        Property BundleSortNumber As Integer
        Property PALLET_ID As Integer
        Property TRAY_NUM As Integer
        Property BundleNum As Integer
        Property Zone As String
    End Class

    ''' <summary>
    ''' Holds a bundle DataRow alongside tray, pallet and zone values; the nullable piece counts,
    ''' container size and pallet sort number can be left empty.
    ''' </summary>
    Private Class VBIBundleInfo
        Property Bundle As DataRow
        Property Tray_tray_zip As String
        Property Tray_tray_level As String
        Property Tray_pkg_dest As String
        Property Tray_number_pieces As Integer?
        Property TrayType As String
        Property Tray_container_size As Integer?
        Property TEntryCode As String
        Property PalletSortNumber As Integer?
        Property PLevel As String
        Property PEntryCode As String
        Property PPieces As Integer?
        Property QZone As String
    End Class

    Partial Private Class PieceDestDiff
    End Class


End Module
