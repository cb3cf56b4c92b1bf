Imports System.Data.SqlClient
Imports belrorix.ussort_modUSReportsV2
Imports belrorix.USMailClass
Imports belrorix.USMLTClasses
Imports System.Net.Http
Imports System.Xml.Serialization
Imports System.Web.Script.Serialization

Partial Module ussort_modUSReportsV2

    ''' <summary>
    ''' Returns the tray fill wording for a report: "physically full" when the minimum of the third
    ''' entry in soptions.Groups is 150 or 24, otherwise "85%".
    ''' </summary>
    Private Function GetTrayFillPercent(ByRef soptions As USSortOptions) As String

        If (soptions.Groups(2).Min = 150 Or soptions.Groups(2).Min = 24) Then
            Return "physically full"
        Else
            Return "85%"
        End If

    End Function

    ''' <summary>
    ''' Looks up the non-advertising discount that applies to all piece types and is valid on the
    ''' mailing date. It returns the price only when exactly one row matches, so zero or several
    ''' matches, or any exception, give 0.
    ''' </summary>
    Private Function GetNonAddDiscount(ByRef postageTables As PerPostageTables, ByRef soptions As USSortOptions) As Double
        Try
            ' The mailing date is formatted as yyyy-MM-dd and must fall between validFrom and
            ' validTo, both ends included; every lookup in this module uses the same date window.
            Dim priceRows = postageTables.Pieces.Select("PieceType = 'ALL_TYPES' AND Advertising = 'NON_ADVERTISING' AND Sort_Level = 'DISCOUNT' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")
            If 1 = priceRows.Length Then
                Return FVD(priceRows(0), "price")
            End If
        Catch ex As Exception
            Return 0
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Finds the in-county per-piece periodical price. Any autoNon value other than AUTOMATION or
    ''' NONAUTOMATION returns 0 without a query.
    ''' </summary>
    Private Function GetPeriodicalPiecePostageInside(ByRef postageTables As PerPostageTables, ByRef Sort_Level As String, ByRef autoNon As String, ByRef pieceType As String, ByRef soptions As USSortOptions) As Double
        Try
            Dim selString As String
            If autoNon = "AUTOMATION" Then
                selString = "Sort_Level = '" & Sort_Level & "' AND PieceType = '" & pieceType & "' AND PiecePound = 'PIECE' "
            ElseIf autoNon = "NONAUTOMATION" Then
                ' Nonautomation rows are shared across piece types, so the pieceType argument is
                ' ignored here and ALL_TYPES is matched instead.
                selString = "Sort_Level = '" & Sort_Level & "' AND PieceType = 'ALL_TYPES' AND PiecePound = 'PIECE' "
            Else
                Return 0
            End If
            selString += "AND County = 'INSIDE' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')"
            Dim sel = postageTables.Pieces.Select(selString)
            ' A price is returned only when exactly one row matches; no match or several matches
            ' give 0, as does any exception.
            If 1 = sel.Length Then
                Return FVD(sel(0), "price")
            End If
        Catch ex As Exception
            Return 0
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Finds the outside-county per-piece periodical price. It first turns the piece type and
    ''' automation flag into Machinable and Barcoded filter values, then requires a single matching
    ''' row.
    ''' </summary>
    Private Function GetPeriodicalPiecePostage(ByRef postageTables As PerPostageTables, ByRef Sort_Level As String, ByRef mach As Boolean, ByRef autoNon As String, ByRef pieceType As String, ByRef soptions As USSortOptions) As Double
        Dim machinable As String
        ' FLAT takes YES or NO from mach, LETTER gets no machinable value, and every other piece
        ' type is treated as NO.
        If pieceType = "FLAT" Then
            machinable = If(mach, "YES", "NO")
        ElseIf pieceType = "LETTER" Then
            machinable = ""
        Else
            machinable = "NO"
        End If

        Dim barcoded As String
        If autoNon = "AUTOMATION" Then
            barcoded = "YES"
        ElseIf autoNon = "NONAUTOMATION" Then
            barcoded = "NO"
        Else
            ' Any autoNon other than the two known values leaves barcoded empty, so the query
            ' below matches rows whose Barcoded is null or blank.
            barcoded = ""
        End If

        Try
            Dim selString As String
            selString = "Sort_Level = '" & Sort_Level & "' AND PieceType = '" & pieceType & "' AND PiecePound = 'PIECE' "
            If String.IsNullOrWhiteSpace(barcoded) Then
                selString += "AND (Barcoded is null OR Barcoded='') "
            Else
                selString += "AND Barcoded = '" & barcoded & "' "
            End If
            If String.IsNullOrWhiteSpace(machinable) Then
                ' LETTER rows are found only when their Machinable is null, because an empty
                ' machinable value is never compared as text.
                selString += "AND Machinable is null "
            Else
                selString += "AND Machinable = '" & machinable & "' "
            End If
            selString += "AND County = 'OUTSIDE' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')"
            Dim sel = postageTables.Pieces.Select(selString)
            If 1 = sel.Length Then
                Return FVD(sel(0), "price")
            End If
        Catch ex As Exception
            Return 0
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Returns the periodical discount for one sort level on the mailing date. There is no Try
    ''' block, so errors from Select reach the caller; zero or several matching rows return 0.
    ''' </summary>
    Private Function GetPeriodicalDiscount(ByRef postageTables As PerPostageTables, ByRef discountLevel As String, ByRef soptions As USSortOptions) As Double
        Dim sel = postageTables.Pieces.Select("Sort_Level = '" & discountLevel & "' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")
        If 1 = sel.Length Then
            Return FVD(sel(0), "price")
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same single-row rule as the periodical discount, but it reads a marketing DataTable supplied
    ''' by the caller.
    ''' </summary>
    Public Function GetStandardDiscount(ByRef marketingTable As DataTable, ByRef discountLevel As String, ByRef soptions As USSortOptions) As Double
        Dim sel = marketingTable.Select("Sort_Level = '" & discountLevel & "' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")
        If 1 = sel.Length Then
            Return FVD(sel(0), "price")
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Narrows the marketing table to the DISCOUNT row for the given automation/presort type and
    ''' sort level. The row must also match the piece type and profit status in soptions, with
    ''' weight 0 and entry discount ALL, and the price is returned only if exactly one row remains.
    ''' </summary>
    Public Function GetStandardDiscountPrice(ByRef marketingTable As DataTable, discountType As String, discountLevel As String, ByRef soptions As USSortOptions) As Double
        Dim sel = marketingTable.Select("Auto_Presort='" & discountType & "' AND Sort_Level = '" & discountLevel & "' AND PieceType='" & soptions.PieceType & "' AND Profit_or_NonProfit='" & soptions.Profit_nonProfit & "' AND Weight=0 AND EntryDiscount='ALL' AND PerPiecePerPound='DISCOUNT' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")
        If 1 = sel.Length Then
            Return FVD(sel(0), "price")
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Per-piece and per-pound prices share one query and differ only in the column GetBPMPrice
    ''' reads from the matched row.
    ''' </summary>
    Private Function GetBPMPiecePrice(ByRef bpmPostageTable As DataTable, zone As String, entryLevel As String, RATE_LEVEL As String, ByRef soptions As USSortOptions) As Double
        Return GetBPMPrice(bpmPostageTable, "PER_PIECE", zone, entryLevel, RATE_LEVEL, soptions)
    End Function

    Private Function GetBPMPoundPrice(ByRef bpmPostageTable As DataTable, zone As String, entryLevel As String, RATE_LEVEL As String, ByRef soptions As USSortOptions) As Double
        Return GetBPMPrice(bpmPostageTable, "PER_POUND", zone, entryLevel, RATE_LEVEL, soptions)
    End Function

    ''' <summary>
    ''' Builds a filter from the rate level, piece weight, barcode state, piece type and entry
    ''' level, then reads retField from the first matching row. Unlike the other lookups, several
    ''' matches are accepted, and the first one wins.
    ''' </summary>
    Private Function GetBPMPrice(ByRef bpmPostageTable As DataTable, retField As String, zone As String, entryLevel As String, RATE_LEVEL As String, ByRef soptions As USSortOptions) As Double
        Dim entryLevelString As String
        Dim barcoded As String
        Dim pieceType As String
        Dim Weight As String
        If (RATE_LEVEL = "NON_PRESORTED" Or RATE_LEVEL = "NONPRESORTED") Then
            ' Non-presorted weights are in pounds, rounded up to half-pound steps below 5 lb and
            ' to whole pounds from 5 lb. For example, 20 oz is 1.25 lb, becomes 2.5 when doubled,
            ' rounds up to 3, and halves to "1.5". 80 oz is exactly 5 lb and gives "5".
            If soptions.PieceWeight / 16.0 < 5 Then
                ' InvariantCulture keeps the decimal point a period, because Weight is placed
                ' unquoted into the filter text as a number literal.
                Weight = (Ceiling((soptions.PieceWeight / 16.0) * 2) / 2).ToString(System.Globalization.CultureInfo.InvariantCulture)
                ' A half pound is raised to 1, so 6 oz (0.375 lb, rounded up to 0.5) is looked up
                ' as weight 1.
                If Weight = "0.5" Then
                    Weight = CStr(1)
                End If
            Else
                Weight = CStr(Ceiling(soptions.PieceWeight / 16.0))
            End If
        Else
            ' Presorted rate levels always look up weight 0 rows.
            Weight = "0"
        End If
        If soptions.SimpleAutomation Or Not soptions.Presorted Then
            ' Barcoded is true for simple automation or for non-presorted mail, and it is written
            ' unquoted as a boolean literal.
            barcoded = "true"
        Else
            barcoded = "false"
        End If
        If soptions.PieceType = "IRREGULARPARCEL" Then
            pieceType = "PARCEL"
        Else
            pieceType = soptions.PieceType
        End If

        Select Case entryLevel
            ' NONE and an empty entry level both select rows with no entry discount, null or
            ' blank.
            Case "NONE", ""
                entryLevelString = "(EntryDiscount = '' or EntryDiscount is null) AND "
            Case Else
                entryLevelString = "EntryDiscount = '" & entryLevel & "' AND "
        End Select
        Try
            Dim sel = bpmPostageTable.Select(entryLevelString & " Piece_Type = '" & pieceType & "' AND Weight = " & Weight & " AND Rate_Level = '" & RATE_LEVEL & "' AND Barcoded = " & barcoded & " AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")

            If 0 < sel.Length Then
                Return FVD(sel(0), retField)
            End If
        Catch ex As Exception
            ' Errors are reported through GenericException, and the function then falls through to
            ' return 0.
            GenericException(ex, "IADD:2313", Lt(""))
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Looks up the outside-county pound price for a zone, split by advertising content and the
    ''' science-of-agriculture option. It returns the price only when exactly one row matches.
    ''' </summary>
    Private Function GetPoundPrice(ByRef postageTables As PerPostageTables, zone As String, ByRef soptions As USSortOptions, ByVal yesNoAd As Boolean) As Double
        Dim adString As String
        If yesNoAd Then
            adString = "ADVERTISING"
        Else
            adString = "NON_ADVERTISING"
        End If
        ' Zone is passed ByVal, so this normalisation does not change the caller's value. "12"
        ' maps to zone "1", and a two-character zone ending in "e" drops the suffix, so "3e"
        ' becomes "3". Other values, such as "34", pass through unchanged.
        If zone = "12" Then
            zone = "1"
        ElseIf Len(zone) = 2 Then
            If Mid(zone, 2, 1) = "e" Then
                zone = Mid(zone, 1, 1)
            End If

        End If
        Try
            Dim sel = postageTables.Pieces.Select("ZONE = '" & zone & "' AND ScienceAgriculture = '" & If(GetAnyBoolean(soptions.ScienceOfAgriculture), "YES", "NO") & "' AND Advertising = '" & adString & "' AND PiecePound='POUND' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")

            If 1 = sel.Length Then
                Return FVD(sel(0), "price")
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' In-county pound prices are keyed by entry level, and that value is matched against the Zone
    ''' column. The single-row rule applies, and errors return 0.
    ''' </summary>
    Private Function GetInCountyPoundPrice(ByRef postageTables As PerPostageTables, ByRef entryLevel As String, ByRef soptions As USSortOptions) As Double
        Try
            Dim sel = postageTables.Pieces.Select("PiecePound = 'POUND' AND County = 'INSIDE' AND Zone='" & entryLevel & "' AND (validTo >= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "') AND (validFrom <= '" & soptions.MailingDate.ToString("yyyy-MM-dd") & "')")


            If 1 = sel.Length Then
                Return FVD(sel(0), "price")
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
