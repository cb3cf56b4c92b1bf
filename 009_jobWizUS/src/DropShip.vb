' Computes drop-ship piece counts for a mail job. It picks sort-type records from a fixed
' in-memory table, loads label-list tables from an Access database, and totals job records by the
' first three characters of the zip column under three groupings. The constructor fills SortTypes
' with one USSortTypeStructure per mail class, piece type and handling combination, each holding
' per-level lists indexed by the LEVEL constants. CountDropShip calls FindSortInformation, which
' calls FindUsSortType once per requested handling, then takes the ADC and SCF table names from
' the last record found. Each prefix count is mapped through FindLabelListZipMapping and summed
' with CountString, and ReturnString formats groups above 50 into one delimited string.
Imports System.Data.OleDb
Imports System.Text

Public Class DropShip

    ''' <summary>
    ''' Unpacks one flat 70-element Object array into typed settings. Indexes 0–16 hold the scalar
    ''' fields, 17–29, 30–42, 43–55 and 56–68 hold four lists of NUMLEVELS strings, and 69 holds
    ''' AllowOverflow. Each list is indexed by the outer LEVEL constants, so position 0 matches
    ''' LEVELCR and position 12 matches LEVELMNDC.
    ''' </summary>
    Private Class USSortTypeStructure
        ''' <summary>
        ''' Length of each per-level list. The 70-element check depends on it (17 + 4 × 13 + 1 =
        ''' 70), and so does the alignment with LEVELCR through LEVELMNDC (0 to 12) in the outer
        ''' class.
        ''' </summary>
        Private Const NUMLEVELS As Integer = 13

        Public Sub New(sortTypeMatrix As Object())
            ' Only the length is checked, not the element types. An element of the wrong kind,
            ' such as a word where a number is expected, fails inside the CType calls below
            ' instead of raising this ArgumentException.
            If sortTypeMatrix.Length <> 70
                Throw New ArgumentException(Lt("Invalid US Sort Type Matrix"))
            End If

            ' MailClass is stored as text such as "101". FindUsSortType compares it with the
            ' numeric mail class turned into a string.
            MailClass = CType(sortTypeMatrix(0), String)
            PieceType = CType(sortTypeMatrix(1), String)
            ' Handling arrives as a Short such as 2S, and CType turns it into the text "2". That
            ' text is what FindUsSortType compares against handling.ToString().
            Handling = CType(sortTypeMatrix(2), String)
            MailStream = CType(sortTypeMatrix(3), String)
            BunMin = CType(sortTypeMatrix(4), Integer)
            ShouldBundle = CType(sortTypeMatrix(5), Boolean)
            ShouldGroup = CType(sortTypeMatrix(6), Boolean)
            ' The three tray minimums are read as integers. Some rows pass the LEVELOMADC constant
            ' in these slots, and it arrives here simply as the number 10.
            TrayPieceMin = CType(sortTypeMatrix(7), Integer)
            TrayPercentMin = CType(sortTypeMatrix(8), Integer)
            TrayWeightMin = CType(sortTypeMatrix(9), Integer)

            JustOrigin3Digit = CType(sortTypeMatrix(10), Boolean)
            Origin3Digit = CType(sortTypeMatrix(11), Boolean)
            NoSchema3DigitBundle = CType(sortTypeMatrix(12), Boolean)
            ' NUMLEVELS equals 13, so this reads element 13, the last flag before the three
            ' origin-container flags at 14–16.
            OriginJustNDC = CType(sortTypeMatrix(NUMLEVELS), Boolean)

            PalletOriginSCF = CType(sortTypeMatrix(14), Boolean)
            ContainerOriginSCF = CType(sortTypeMatrix(15), Boolean)
            ContainerOriginADC = CType(sortTypeMatrix(16), Boolean)

            ' Elements 17 through 29. For level index k the rate code sits at element 17 + k, so
            ' RateCode(LEVELSCF) comes from element 23.
            RateCode = New List(Of String)
            For i As Integer = 17 To 17 + (NUMLEVELS - 1)
                RateCode.Add(CType(sortTypeMatrix(i), String))
            Next

            BundleSchemas = New List(Of String)
            ' Elements 30 through 42, with BundleSchemas(k) taken from element 30 + k.
            For i = 17 + NUMLEVELS To 17 + (NUMLEVELS * 2) - 1
                BundleSchemas.Add(CType(sortTypeMatrix(i), String))
            Next

            ContainerSchemas = New List(Of String)
            ' Elements 43 through 55. CountDropShip falls back to these entries when the pallet
            ' entry at the same level is Nothing.
            For i = 17 + (2 * NUMLEVELS) To 17 + (NUMLEVELS * 3) - 1
                ContainerSchemas.Add(CType(sortTypeMatrix(i), String))
            Next

            PalletSchemas = New List(Of String)
            ' Elements 56 through 68. CountDropShip reads positions 8 and 6 of this list before
            ' looking at the container list.
            For i = 17 + (3 * NUMLEVELS) To 17 + (NUMLEVELS * 4) - 1
                PalletSchemas.Add(CType(sortTypeMatrix(i), String))
            Next

            ' The final element, 69. The length check at the top guarantees that it exists.
            AllowOverflow = CType(sortTypeMatrix(69), Boolean)

        End Sub

        ''' <summary>
        ''' Joins mail class, handling and piece type with single spaces, giving for example "101 2
        ''' FLAT" for a class 101 handling-2 flat row.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return MailClass & Space(1) & Handling & Space(1) & PieceType
        End Function

        ''' <summary>
        ''' Only the constructor sets these auto-implemented properties in this file. The lists are
        ''' returned by reference, so a caller that modifies one changes the record held in
        ''' SortTypes.
        ''' </summary>
        Property MailClass As String
        Property PieceType As String
        Property Handling As String
        Property MailStream As String
        Property BunMin As Integer
        Property ShouldBundle As Boolean
        Property ShouldGroup As Boolean
        Property TrayPieceMin As Integer
        Property TrayPercentMin As Integer
        Property TrayWeightMin As Integer
        Property JustOrigin3Digit As Boolean
        Property Origin3Digit As Boolean
        Property NoSchema3DigitBundle As Boolean
        Property OriginJustNDC As Boolean
        Property PalletOriginSCF As Boolean
        Property ContainerOriginSCF As Boolean
        Property ContainerOriginADC As Boolean
        Property RateCode As List(Of String)
        Property BundleSchemas As List(Of String)
        Property ContainerSchemas As List(Of String)
        Property PalletSchemas As List(Of String)
        Property AllowOverflow As Boolean
    End Class

    ''' <summary>
    ''' Adds count to the running total for lookup, creating the key the first time it is seen.
    ''' Blank or whitespace keys are dropped, so prefixes that FindLabelListZipMapping could not map
    ''' to a single label zip never form a group. Example: two prefixes mapping to the same key with
    ''' 30 and 40 records leave that key at 70.
    ''' </summary>
    Private Sub CountString(lookup As String, ByRef mapOfZips As Dictionary(Of String, Integer), count As Integer)
        If String.IsNullOrWhiteSpace(lookup) Then Return

        If Not mapOfZips.ContainsKey(lookup) Then
            mapOfZips(lookup) = count
        Else
            mapOfZips(lookup) = mapOfZips(lookup) + count
        End If
    End Sub

    ''' <summary>
    ''' Filled once by the constructor and scanned in order by FindUsSortType, where the first
    ''' matching row wins. The order of the Add calls therefore decides which record is chosen when
    ''' several rows share mail class, piece type and handling.
    ''' </summary>
    Private ReadOnly SortTypes As List(Of USSortTypeStructure) = New List(Of USSortTypeStructure)

    ''' <summary>
    ''' Positions into the 13-entry per-level lists of USSortTypeStructure, from LEVELCR at 0 up to
    ''' LEVELMNDC at 12. CountDropShip indexes with the literals 8 and 6, which equal LEVELADC and
    ''' LEVELSCF.
    ''' </summary>
    Private Const LEVELMNDC As Integer = 12
    Private Const LEVELMADC As Integer = 11
    Private Const LEVELOMADC As Integer = 10
    Private Const LEVELNDC As Integer = 9
    Private Const LEVELADC As Integer = 8
    Private Const LEVELASF As Integer = 7
    Private Const LEVELSCF As Integer = 6
    Private Const LEVEL3DG As Integer = 5
    Private Const LEVEL5DG As Integer = 4
    Private Const LEVEL5DGS As Integer = 3
    Private Const LEVELFSSF As Integer = 2
    Private Const LEVELFSSS As Integer = 1
    Private Const LEVELCR As Integer = 0
    Private Const LEVELNONE As Integer = -1

    ''' <summary>
    ''' Builds the sort-type table. Each row is the 70-element array described on
    ''' USSortTypeStructure, and rows are grouped by mail class "100", "101", "102" and then "103".
    ''' A row with the wrong length makes construction throw, so every row must keep exactly 17
    ''' scalars, four 13-entry blocks and the final flag.
    ''' </summary>
    Public Sub New()
        Dim hundred As String = "100"
        Dim onehundredOne As String = "101"
        Dim onehundredTwo As String = "102"
        Dim onehundredThree As String = "103"

        Dim card As String = "CARD"
        Dim letter As String = "LETTER"
        Dim flat As String = "FLAT"
        Dim parcel As String = "PARCEL"
        Dim irregularParcel As String = "IRREGULARPARCEL"
        Dim irregularParcelHeavyNoTube As String = "IRREGULARPARCELHEAVYNOTUBE"

        ' Empty is Nothing, not "", and the rows use the two differently. CountDropShip falls back
        ' from a pallet entry to the container entry only when the pallet entry Is Nothing. A ""
        ' entry is kept as "" and then causes the table to be skipped.
        Dim Empty As String = Nothing

        ' Layout example: "100", CARD, handling 2 and stream "AA", then BunMin 1, ShouldBundle and
        ' ShouldGroup False, and TrayPieceMin 150. In the fourth 13-entry block (PalletSchemas),
        ' position 6 is "L002C" and position 8 is "L005". Those are the SCF and ADC table names
        ' CountDropShip would load for this row.
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, card, 2S, "AA", 1, False, False,
                                                            150, 0, 0, False, True, False, False, True, False, True,
                                                            "", "", "", "5B", "5B", "3B", "3B", "", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, "L012", "", Empty, Empty, Empty, "L005", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, "L012", "", Empty, Empty, Empty, "L005", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L005", Empty, "L201B", "L004A", Empty,
                                                            True}))

        ' Same class and piece type with handling 3. It uses TrayPercentMin 85 instead of
        ' TrayPieceMin 150, and its pallet positions 6 and 8 are again "L002C" and "L005".
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, card, 3S, "AC", 1, False, False,
                                                            0, 85, 0, True, False, False, False, True, False, False,
                                                            "", "", "", "", "", "AB", "AB", "", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, Empty, Empty, "L002A", Empty, Empty, "L005", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, Empty, "L002A", Empty, Empty, "L005", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, Empty, Empty, "L002C", Empty, "L005", Empty, "L201B", "L004A", Empty,
                                                            False}))

        ' For class 100 LETTER handling 2, pallet positions 6 and 8 give "L002C" and "L005"
        ' directly, so no container fallback is needed.
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, letter, 2S, "AA", 1, False, False,
                                                            150, 0, 0, False, False, False, False, True, False, True,
                                                            "", "", "", "5B", "5B", "3B", "3B", "", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, "L012", "", Empty, Empty, Empty, "L005", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, "L012", "", Empty, Empty, Empty, "L005", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L005", Empty, "L201B", "L004A", Empty,
                                                            True}))

        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, letter, 3S, "AC", 1, False, False,
                                                            0, 85, 0, False, False, False, False, True, False, True,
                                                            "", "", "", "", "", "", "AB", "", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L005", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L005", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, Empty, Empty, "L002C", Empty, "L005", Empty, "L201B", "L004A", Empty,
                                                            False}))

        ' Bundled letter row with handling 4. Pallet position 8 here is "L004A" rather than
        ' "L005", so the ADC table differs from the lower handlings while SCF stays "L002C".
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, letter, 4S, "AB", LEVELOMADC, True, False,
                                                            0, 85, 0, False, True, False, False, True, False, False,
                                                            "", "", "", "", "5D", "3D", "3D", "", "MD", "", "", "MD", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L004A", Empty, "L201B", "L004A", Empty,
                                                            False}))

        ' Forced-tray example: for class 100 FLAT handling 2, this bundled "AD" row comes first
        ' and normally wins. With ForceSortType TRAY, FindUsSortType skips it and takes the "BH"
        ' row further down.
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, flat, 2S, "AD", LEVELOMADC, True, False,
                                                            0, 75, 0, False, True, True, False, True, False, False,
                                                            "", "", "", "", "5B", "3B", "", "", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L004A", Empty, "L201B", "L004A", Empty,
                                                            False}))

        ' Class 100 FLAT handling 4 has two "AE" rows. This one has ShouldBundle True, so a
        ' forced-tray search passes over it to the later unbundled "AE" row.
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, flat, 4S, "AE", LEVELOMADC, True, False,
                                                            0, 75, 0, False, True, True, False, True, False, False,
                                                            "", "", "", "", "PRESORT", "PRESORT", "", "", "PRESORT", "", "", "PRESORT", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L004A", Empty, "L201B", "L004A", Empty,
                                                            False}))
        ' Handling 5 for class 100 FLAT. Its stream "AW" is not in the forced-tray set, so under
        ' TRAY the first pass moves on to the later unbundled "AW" row, which the second pass
        ' would also reach.
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, flat, 5S, "AW", LEVELOMADC, True, False,
                                                            0, 75, 0, False, True, True, False, True, False, False,
                                                            "", "", "", "", "PRESORT", "PRESORT", "", "", "PRESORT", "", "", "PRESORT", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L004A", Empty, "L201B", "L004A", Empty,
                                                            False}))

        ' The "BH" stream is in the forced-tray set, so this unbundled row, with BunMin 1 and
        ' TrayPieceMin 90, is chosen for class 100 FLAT handling 2 when TRAY is forced.
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, flat, 2S, "BH", 1, False, False,
                                                            90, 0, 0, False, True, True, False, True, False, False,
                                                            "", "", "", "", "5B", "3B", "", "", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L004A", Empty, "L201B", "L004A", Empty,
                                                            True}))

        ' The unbundled "AE" row that forced-tray searches accept for class 100 FLAT handling 4.
        ' Without TRAY the earlier bundled "AE" row still wins.
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, flat, 4S, "AE", 1, False, False,
                                                            90, 0, 0, False, True, True, False, True, False, False,
                                                            "", "", "", "", "PRESORT", "PRESORT", "", "", "PRESORT", "", "", "PRESORT", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L004A", Empty, "L201B", "L004A", Empty,
                                                            True}))
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, flat, 5S, "AW", 1, False, False,
                                                            90, 0, 0, False, True, True, False, True, False, False,
                                                            "", "", "", "", "PRESORT", "PRESORT", "", "", "PRESORT", "", "", "PRESORT", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004A", Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", Empty, "L004A", Empty, "L201B", "L004A", Empty,
                                                            True}))

        ' Pallet and container positions 6 and 8 are all Nothing here; only position 11 holds a
        ' name. CountDropShip therefore loads neither an ADC nor an SCF table for this row and
        ' emits bare "|ADC|" and "|SCF|" sections.
        SortTypes.Add(New USSortTypeStructure(New Object() {hundred, parcel, 4S, "AF", 1, False, False,
                                                            0, 0, LEVELOMADC, False, True, False, False, False, False, False,
                                                            "", "", "", "", "", "", "", "", "", "", "", "SP", "",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L201B", Empty,
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L201B", Empty,
                                                            True}))

        ' This row precedes "AY", so it is normally chosen for class 101 LETTER handling 1. Its
        ' pallet and container positions 6 and 8 are Nothing, which leaves ADC and SCF without
        ' tables.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, letter, 1S, "AL", LEVELOMADC, True, False,
                                                            0, 85, 0, False, True, False, False, False, False, False,
                                                            "CR", "", "", "", "5D", "3D", "", "", "", "", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", "L002A", Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601",
                                                            False}))

        ' The only "AY" row. When class 101 has PieceWeight at most 3.0, FindUsSortType's first
        ' pass accepts nothing else. This row is then chosen for 101 LETTER handling 1, and every
        ' other class 101 lookup in that weight range drops to the second pass.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, letter, 1S, "AY", LEVELOMADC, False, False,
                                                            0, 85, 0, False, True, False, False, False, False, False,
                                                            "CR", "", "", "", "5D", "3D", "", "", "", "", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", "L002A", Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601",
                                                            False}))


        ' Pallet position 6 gives SCF "L002C". Position 8 is Nothing, so CountDropShip uses
        ' container position 8, "L005", for ADC.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, letter, 2S, "AG", 1, False, False,
                                                            150, 0, 0, False, True, False, False, False, False, True,
                                                            "", "", "", "5B", "5B", "3B", "", "", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, "L012", "", Empty, Empty, Empty, "L005", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, "L012", "", Empty, Empty, Empty, "L005", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            True}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, letter, 3S, "AI", 1, False, False,
                                                            150, 0, 0, True, False, False, False, False, False, True,
                                                            "", "", "", "", "", "", "", "AB", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L005", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L005", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", Empty, "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            True}))

        ' Fallback example: pallet position 8 is Nothing, so ADC becomes container position 8,
        ' "L004B". SCF comes straight from pallet position 6, "L002C".
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, letter, 4S, "AH", LEVELOMADC, True, False,
                                                            150, 0, 0, False, True, False, False, False, False, False,
                                                            "", "", "", "", "5D", "3D", "", "", "AD", "", "", "MD", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002AN", "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, flat, 1S, "AM", LEVELOMADC, True, False,
                                                            125, 0, 15, False, True, False, False, False, False, False,
                                                            "CR", "", "", "5B", "5B", "", "", "", "", "", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, "L001", "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            Empty, Empty, Empty, "L001", "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601",
                                                            False}))

        ' Also the row the second pass returns for a light class 101 FLAT handling-2 piece, since
        ' no "AY" flat row exists. ADC resolves to container "L004B" and SCF to pallet "L005".
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, flat, 2S, "AJ", LEVELOMADC, True, False,
                                                            125, 0, 15, False, True, False, False, False, False, False,
                                                            "", "SB", "SB", "5B", "5B", "3B", "3B", "AB", "AB", "AB", "", "MB", "MD",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L005", "L602", "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", "L005", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, flat, 4S, "AK", LEVELOMADC, True, False,
                                                            125, 0, 15, False, True, False, False, False, False, False,
                                                            "", "SD", "SD", "5D", "5D", "3D", "3D", "AD", "AD", "AD", "", "MD", "MD",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L005", "L602", "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", "L005", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, flat, 5S, "BE", LEVELOMADC, True, False,
                                                            125, 0, 15, False, True, False, False, False, False, False,
                                                            "", "SD", "SD", "5D", "5D", "3D", "3D", "AD", "AD", "AD", "", "MD", "MD",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L005", "L602", "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", "L005", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ' Handling 6, the code FindSortInformation requests for merged jobs. SCF comes from pallet
        ' "L002C", and ADC falls back to container "L004B".
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, flat, 6S, "AX", LEVELOMADC, True, False,
                                                            125, 0, 15, False, True, False, False, False, False, False,
                                                            "CR", "", "", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, "L001", "", "L002A", "L002C", Empty, "L004B", Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, "L001", "", "L002AN", "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, irregularParcel, 1S, "AN", LEVELOMADC, True, False,
                                                            125, 0, 15, False, True, True, False, False, False, False,
                                                            "CR", "", "", "", "5D", "", "", "", "", "", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            False}))

        ' Only positions 9 and 12 carry names in all three schema blocks, so positions 6 and 8
        ' stay Nothing and no ADC or SCF table is loaded.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, irregularParcel, 4S, "AN", 1, False, False,
                                                            1, 0, 0, False, False, False, True, False, False, False,
                                                            "", "", "", "", "", "", "", "", "", "NDC", "", "", "MNDC",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601", Empty, Empty, "L601",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601", Empty, Empty, "L601",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ' Pallet position 6 gives SCF "L002C". Position 8 is Nothing in both pallet and container
        ' lists, so ADC stays Nothing and its section is a bare "|ADC|".
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, irregularParcelHeavyNoTube, 4S, "AN", 1, False, False,
                                                            0, 0, LEVELOMADC, False, False, False, True, False, False, False,
                                                            "", "", "", "5D", "5D", "", "3D", "", "", "NDC", "", "", "MNDC",
                                                            Empty, Empty, Empty, "L606", "", Empty, "L002C", Empty, Empty, "L601", Empty, Empty, "L601",
                                                            Empty, Empty, Empty, "L606", "", Empty, "L002C", Empty, Empty, "L601", Empty, Empty, "L601",
                                                            Empty, Empty, Empty, "L606", "", Empty, "L002C", Empty, Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ' Class 101 PARCEL has rows only for handlings 1 and 3. A handling-4 request therefore
        ' finds nothing, and FindSortInformation falls back to the handling-3 row below.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, parcel, 1S, "BU", LEVELOMADC, True, False,
                                                            125, 0, 15, False, True, True, False, False, False, False,
                                                            "CR", "", "", "", "5D", "", "", "", "", "", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            False}))

        ' The handling-3 "BU" row that replaces a missing handling-4 result for class 101 PARCEL
        ' in FindSortInformation.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredOne, parcel, 3S, "BU", 1, False, False,
                                                            0, 0, LEVELOMADC, False, False, False, True, False, False, False,
                                                            "", "", "", "", "", "", "", "", "", "NDC", "", "", "MNDC",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601", Empty, Empty, "L601",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601", Empty, Empty, "L601",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ' Class 102 rows use BunMin 6 and TrayPieceMin 24 throughout.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, letter, 1S, "BN", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, False, False,
                                                            "CR", "", "", "5B", "5B", "3B", "", "", "", "", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", "L002A", Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, Empty, "", Empty, Empty, Empty, Empty, Empty, Empty, "L009B", Empty,
                                                            False}))

        ' Pallet position 6 is Nothing, and so is container position 6, so SCF gets no table. ADC
        ' comes from pallet position 8, "L004C".
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, letter, 2S, "AP", 1, False, False,
                                                            150, 0, 0, False, True, False, False, False, False, False,
                                                            "", "", "", "5B", "5B", "3B", "", "", "AB", "", "", "MB", "",
                                                            Empty, Empty, Empty, "L012", "", "L002B2", Empty, Empty, "L005", Empty, Empty, "L009B", Empty,
                                                            Empty, Empty, Empty, "L012", "", "L002B2", Empty, Empty, "L005", Empty, Empty, "L009B", Empty,
                                                            Empty, Empty, Empty, "L012", "", "L002B2", Empty, Empty, "L004C", Empty, Empty, "L009B", Empty,
                                                            False}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, letter, 4S, "AQ", 6, True, False,
                                                            24, 0, 0, False, True, False, False, False, False, False,
                                                            "", "", "", "", "5D", "3D", "", "", "AD", "", "", "MD", "",
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004C", Empty, Empty, "L009B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004C", Empty, Empty, "L009B", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", Empty, Empty, "L004C", Empty, Empty, "L009B", Empty,
                                                            False}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, flat, 1S, "BO", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, False, False,
                                                            "CR", "", "", "5D", "5D", "", "", "", "", "", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, "L001", "", "L002A", Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            Empty, Empty, Empty, "L001", "", Empty, Empty, Empty, Empty, Empty, Empty, "L009B", Empty,
                                                            False}))

        ' "AR" and the following "BL" row share class 102, FLAT and handling 2. "AR" comes first
        ' and normally wins, while a forced-tray search accepts only "BL". The "AS"/"BK" and
        ' "BG"/"BM" pairs below repeat this for handlings 4 and 5.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, flat, 2S, "AR", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, True, False,
                                                            "", "SB", "SB", "5B", "5B", "3B", "3B", "", "AB", "", "MB", "MB", "",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L001", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            False}))

        ' The forced-tray choice for class 102 FLAT handling 2. Its streams differ from "AR" only
        ' in the third schema block's position 3.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, flat, 2S, "BL", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, True, False,
                                                            "", "SB", "SB", "5B", "5B", "3B", "3B", "", "AB", "", "MB", "MB", "",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            False}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, flat, 4S, "AS", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, True, False,
                                                            "", "SD", "SD", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L001", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            False}))

        ' The forced-tray counterpart of "AS" for class 102 FLAT handling 4.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, flat, 4S, "BK", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, True, False,
                                                            "", "SD", "SD", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            False}))

        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, flat, 5S, "BG", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, True, False,
                                                            "", "SD", "SD", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L001", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            False}))

        ' The forced-tray counterpart of "BG" for class 102 FLAT handling 5.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, flat, 5S, "BM", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, True, False,
                                                            "", "SD", "SD", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            False}))

        ' The only class 102 handling-6 row, used when Merged adds handling 6 for a class 102 flat
        ' job.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredTwo, flat, 6S, "BF", 6, True, False,
                                                            24, 0, 0, False, False, False, False, False, False, False,
                                                            "", "", "", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                                                            Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            Empty, Empty, Empty, "L001", "", "L002A", Empty, Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            Empty, Empty, Empty, "L001", "", "L002AN", "L002C", Empty, "L004C", Empty, "L201A", "L009B", Empty,
                                                            False}))

        ''Special handling for drop ship
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredThree, flat, 1S, "XX", LEVELOMADC, True, False,
                                                            20, 0, 0, False, False, False, False, False, False, False,
                                                            "CR", "", "", "5D", "5D", "", "", "", "", "", "", "", "",
                                                            "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, "L001", "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, Empty,
                                                            "", Empty, Empty, "L001", "", Empty, Empty, Empty, Empty, Empty, Empty, Empty, "L601",
                                                            False}))

        ' For class 103 FLAT handling 2, SCF comes from pallet "L002C" and ADC falls back to
        ' container "L004B". The irregular-parcel rows further down, "XX" before "X1", rely on
        ' their order: "XX" wins unless the heavy flag selects "X1".
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredThree, flat, 2S, "XX", LEVELOMADC, True, False,
                                                            20, 0, 0, False, False, False, False, False, False, False,
                                                            "", "SB", "SB", "5B", "5B", "3B", "3B", "AB", "AB", "NDC", "", "MB", "MB",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L005", Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ' Same schema layout as the handling-2 row, with "D" stream codes in the rate-code block.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredThree, flat, 4S, "XX", LEVELOMADC, True, False,
                                                            20, 0, 0, False, False, False, False, False, False, False,
                                                            "", "SD", "SD", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "MD", "MD",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L005", Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ' Handling 5 for class 103 FLAT, with ShouldGroup's neighbour flag at index 15 set True.
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredThree, flat, 5S, "XX", LEVELOMADC, True, False,
                                                            20, 0, 0, False, False, False, False, False, True, False,
                                                            "", "SD", "SD", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "MD", "MD",
                                                            Empty, Empty, Empty, "L007", "", "L008_L002A", Empty, Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, "L007", "", "L002A", "L005", Empty, "L004B", Empty, Empty, "L009A", Empty,
                                                            Empty, Empty, Empty, Empty, "", "L002A", "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ''Special handling for drop ship
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredThree, irregularParcel, 4S, "XX", LEVELOMADC, True, False,
                                                            LEVELOMADC, 0, 20, False, False, False, False, False, False, False,
                                                            "", "", "", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "MD", "MD",
                                                            Empty, Empty, Empty, "L606", "", "L002A", Empty, Empty, "L004B", Empty, Empty, "L009B", Empty,
                                                            Empty, Empty, Empty, "L606", "", "L002A", "L002C", Empty, "L004B", Empty, Empty, "L009B", Empty,
                                                            Empty, Empty, Empty, "L001", "", "L002A", "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ''Special handling for drop ship
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredThree, irregularParcel, 4S, "X1", 1, False, False,
                                                            LEVELOMADC, 0, 20, False, False, False, False, False, False, False,
                                                            "", "", "", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "MD", "MD",
                                                            Empty, Empty, Empty, "L606", "", "L002A", Empty, Empty, "L004B", Empty, Empty, "L009B", Empty,
                                                            Empty, Empty, Empty, "L606", "", "L002A", "L002C", Empty, "L004B", Empty, Empty, "L009B", Empty,
                                                            Empty, Empty, Empty, "L001", "", "L002A", "L002C", "L602", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

        ''Special handling for drop ship
        SortTypes.Add(New USSortTypeStructure(New Object() {onehundredThree, parcel, 3S, "XX", 1, False, False,
                                                            LEVELOMADC, 0, 20, False, False, False, False, False, False, False,
                                                            "", "", "", "5D", "5D", "", "", "NDC", "", "NDC", "", "", "MD",
                                                            Empty, Empty, Empty, "L606", "", Empty, Empty, Empty, Empty, "L601", Empty, Empty, "L601",
                                                            Empty, Empty, Empty, "L606", "", Empty, Empty, "L602", Empty, "L601", Empty, Empty, "L601",
                                                            Empty, Empty, Empty, "L606", "", Empty, Empty, "L602NB", Empty, "L601", Empty, Empty, "L601",
                                                            False}))

    End Sub

    ''' <summary>
    ''' Picks the sort-type record for one handling code in two passes over SortTypes. The first
    ''' pass also applies the forced-tray, light-weight and heavy irregular-parcel filters. If
    ''' nothing passes, the second pass ignores those filters and returns the first row with the
    ''' same handling, mail class and piece type, or Nothing when even that finds no row.
    ''' </summary>
    Private Function FindUsSortType(ByRef usSortDetails As USSortOptions, handling As Integer) As USSortTypeStructure
        ' ToUpper makes the check case-insensitive, so "tray" or "Tray" also force tray selection.
        Dim forceTray As Boolean = usSortDetails.ForceSortType.ToUpper = "TRAY"
        Dim lightWeightFlat As Boolean = False
        Dim irregularParcel As Boolean = False
        ' The bound is inclusive: 3.0 sets the flag, 3.01 does not. It applies to every class 101
        ' piece type, although the only "AY" row is a LETTER row.
        If usSortDetails.PieceWeight <= 3.0 AndAlso usSortDetails.MailClass = 101 Then lightWeightFlat = True
        ' Requires class 103, the exact upper-case piece type "IRREGULARPARCEL" and weight of at
        ' least 160. The flag steers the first pass to the "X1" row instead of the earlier "XX"
        ' row.
        If usSortDetails.MailClass = 103 AndAlso usSortDetails.PieceType = "IRREGULARPARCEL" AndAlso usSortDetails.PieceWeight >= 160 Then irregularParcel = True
        ' Mail class is numeric on the options but text in the table, so it is compared as a
        ' string; 101 becomes "101".
        Dim MailClass As String = usSortDetails.MailClass.ToString()
        Dim PieceType As String = usSortDetails.PieceType

        For i = 0 To SortTypes.Count - 1
            ' Each filter has the form "Not flag OrElse condition", so it narrows the search only
            ' when its flag is set. With forceTray, rows pass if their stream is BH, BL, BK or BM,
            ' or if it is AE with ShouldBundle False.
            If handling.ToString() = SortTypes(i).Handling _
                AndAlso (Not forceTray OrElse "|BH|BL|BK|BM|".Contains(SortTypes(i).MailStream) OrElse (SortTypes(i).MailStream = "AE" AndAlso Not SortTypes(i).ShouldBundle)) _
                AndAlso (Not lightWeightFlat OrElse SortTypes(i).MailStream = "AY") _
                AndAlso (Not irregularParcel OrElse SortTypes(i).MailStream = "X1") _
                AndAlso MailClass = SortTypes(i).MailClass AndAlso PieceType = SortTypes(i).PieceType Then
                Return SortTypes(i)
            End If
        Next

        ' Reached when the filters exclude every row. Example: class 101 FLAT handling 2 at weight
        ' 2.5 has no "AY" flat row, so this pass returns the "AJ" row.
        For i = 0 To SortTypes.Count - 1
            If handling.ToString() = SortTypes(i).Handling _
                AndAlso MailClass = SortTypes(i).MailClass AndAlso PieceType = SortTypes(i).PieceType Then
                Return SortTypes(i)
            End If
        Next

        ' A Nothing result is still added to FindSortInformation's list. CountDropShip skips such
        ' entries when choosing table names.
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns the single label_zip that a prefix maps to in one label-list table. Rows with a
    ''' blank label_zip are ignored. If the remaining rows disagree, String.Empty is returned, as it
    ''' is when no row matches. Example: values "X", "", "X" give "X", while "X", "Y" give
    ''' String.Empty.
    ''' </summary>
    Private Function FindLabelListZipMapping(ByRef LabelListTable As DataTable, zip As String) As String
        ' Single quotes are doubled so the value stays a literal inside the DataTable.Select
        ' filter expression.
        Dim r As DataRow() = LabelListTable.Select("zip='" & Replace(zip, "'", "''") & "'")
        Dim lz As String = String.Empty

        For Each dr As DataRow In r
            If String.IsNullOrWhiteSpace(FVS(dr, "label_zip")) Then Continue For
            If String.IsNullOrWhiteSpace(lz) Then lz = FVS(dr, "label_zip")
            ' Returns on the first disagreement without reading later rows. The empty result makes
            ' CountString drop the prefix.
            If lz <> FVS(dr, "label_zip") Then Return String.Empty
        Next

        Return lz
    End Function

    ''' <summary>
    ''' Returns label_ID and label_state of the first row whose label_zip equals the given value,
    ''' joined by one space. It returns String.Empty when no row has that label_zip. ReturnString
    ''' uses the result to label each reported group.
    ''' </summary>
    Private Function FindReverseLabelListCityStateMapping(ByRef LabelListTable As DataTable, zip As String) As String
        Dim r As DataRow() = LabelListTable.Select("label_zip='" & Replace(zip, "'", "''") & "'")

        For Each dr As DataRow In r
            ' Returns during the first iteration, so only the first matching row is ever used.
            Return FVS(dr, "label_ID") & Space(1) & FVS(dr, "label_state")
        Next

        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns "P" followed by ASF, ADC and SCF sections, each listing label-list groups whose
    ''' summed record counts exceed 50. It chooses the sort types, derives the three table names
    ''' from the last non-Nothing one, and loads those tables. It then groups the job table by the
    ''' first three characters of the zip column and maps and totals each group per table.
    ''' </summary>
    Public Function CountDropShip(jobDB As DBOLE, zipColName As String, tableName As String, ByRef usSortDetails As USSortOptions) As String
        Dim usST As List(Of USSortTypeStructure) = New List(Of USSortTypeStructure)
        ' usST is filled in request order: merged, simple, then automation, machinable or
        ' non-machinable, presort and cotray. Entries can be Nothing, and the call may also set
        ' flags on usSortDetails.
        Dim numTy As Integer = FindSortInformation(usSortDetails, usST)

        ' All three stay String.Empty when usST holds no record. No label-list table is then
        ' loaded, and the result is "P|ASF||ADC||SCF|".
        Dim asf As String = String.Empty
        Dim adc As String = String.Empty
        Dim scf As String = String.Empty

        Dim mapOfZipsASF As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
        Dim mapOfZipsADC As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
        Dim mapOfZipsSCF As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

        ' Scans from the end, so the last non-Nothing record added decides. When automation and
        ' machinable are both requested, the handling-3 record therefore outranks the handling-2
        ' one.
        For i = usST.Count - 1 To 0 Step -1
            If usST(i) IsNot Nothing Then
                ' The ASF table name is fixed whenever any record is found; only the ADC and SCF
                ' names depend on the record.
                asf = "L010"
                ' The literal positions 8 and 6 equal LEVELADC and LEVELSCF.
                adc = usST(i).PalletSchemas(8)
                scf = usST(i).PalletSchemas(6)

                ' The fallback applies only to Nothing. A "" pallet entry stays "", and the
                ' IsNullOrWhiteSpace checks below then skip that table.
                If adc Is Nothing Then adc = usST(i).ContainerSchemas(8)
                If scf Is Nothing Then scf = usST(i).ContainerSchemas(6)
                Exit For
            End If
        Next

        Dim asfTable As DataTable = Nothing
        Dim adcTable As DataTable = Nothing
        Dim scfTable As DataTable = Nothing

        Try
            ' Opens pave.mdb from the US data folder in READ mode. The connection is closed by
            ' this Using before the job query runs, while the loaded DataTables live on until the
            ' Finally block.
            Using labellistDB As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD_PLACEHOLDER")
                ' A table is loaded only when its name is non-blank and the table exists.
                ' Otherwise its DataTable stays Nothing, its map never gets entries, and its
                ' section carries no groups.
                If Not String.IsNullOrWhiteSpace(asf) AndAlso labellistDB.DoesTableExist(asf) Then
                    ' Selects only the four columns that FindLabelListZipMapping and
                    ' FindReverseLabelListCityStateMapping read.
                    asfTable = labellistDB.GetDataTable("SELECT zip, label_ID, label_state, label_zip FROM " & asf)
                End If
                If Not String.IsNullOrWhiteSpace(adc) AndAlso labellistDB.DoesTableExist(adc) Then
                    adcTable = labellistDB.GetDataTable("SELECT zip, label_ID, label_state, label_zip FROM " & adc)
                End If
                If Not String.IsNullOrWhiteSpace(scf) AndAlso labellistDB.DoesTableExist(scf) Then
                    scfTable = labellistDB.GetDataTable("SELECT zip, label_ID, label_state, label_zip FROM " & scf)
                End If
            End Using

            ' Removing "]" keeps each name from ending its bracketed identifier early in the query
            ' below.
            zipColName = Replace(zipColName, "]", "")
            tableName = Replace(tableName, "]", "")

            ' Counts job records per first-three-character prefix of the zip column. Values
            ' shorter than three characters are excluded by the len test. The left and len
            ' functions are Access SQL, run on jobDB's own connection.
            Using cmd As OleDbCommand = New OleDbCommand("select left([" & zipColName & "],3) as PC3, count(*) as CNT from [" & tableName & "] where len([" & zipColName & "]) >= 3 group by left([" & zipColName & "],3)", jobDB.connection)

                Using rdr As OleDbDataReader = cmd.ExecuteReader
                    While rdr.Read
                        Dim pc3 As String = FVS(rdr, "PC3")
                        Dim cnt As Integer = FVI(rdr, "CNT")

                        ' Each prefix is mapped separately in all three tables, so one group's
                        ' count can add to an ASF, an ADC and an SCF total at once. Example:
                        ' prefixes "550" with 30 records and "551" with 40 that both map to label
                        ' zip "550" in the ADC table leave mapOfZipsADC("550") at 70.
                        If asfTable IsNot Nothing Then CountString(FindLabelListZipMapping(asfTable, pc3), mapOfZipsASF, cnt)
                        If adcTable IsNot Nothing Then CountString(FindLabelListZipMapping(adcTable, pc3), mapOfZipsADC, cnt)
                        If scfTable IsNot Nothing Then CountString(FindLabelListZipMapping(scfTable, pc3), mapOfZipsSCF, cnt)
                    End While
                End Using
            End Using

            ' Each section is "|TYPE|" followed by entries of the form "labelzip,label_ID
            ' label_state,count*", e.g. "|ADC|550,ID ST,70*". A section whose table is Nothing
            ' always has an empty map, so ReturnString never looks up rows in a Nothing table.
            Return "P" & If(asf Is Nothing, "|ASF|", ReturnString(asfTable, "ASF", mapOfZipsASF)) &
                     If(adc Is Nothing, "|ADC|", ReturnString(adcTable, "ADC", mapOfZipsADC)) &
                     If(scf Is Nothing, "|SCF|", ReturnString(scfTable, "SCF", mapOfZipsSCF))

        Finally
            ' The tables are disposed whether the query succeeds or throws.
            If asfTable IsNot Nothing Then asfTable.Dispose()
            If adcTable IsNot Nothing Then adcTable.Dispose()
            If scfTable IsNot Nothing Then scfTable.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Formats one section: "|" + type + "|", then one entry per total over 50. Each entry holds
    ''' the label zip, the reverse-looked-up label_ID and label_state, and the count, and ends with
    ''' "*". Entries follow the dictionary's enumeration order, and an empty map yields only the
    ''' header, such as "|SCF|".
    ''' </summary>
    Private Function ReturnString(ByRef labelListTable As DataTable, type As String, ByRef mapOfZips As Dictionary(Of String, Integer)) As String
        Dim sb As StringBuilder = New StringBuilder("")

        sb.Append("|")
        sb.Append(type)
        sb.Append("|")

        For Each entry As KeyValuePair(Of String, Integer) In mapOfZips
            Dim cnt As Integer = entry.Value
            Dim zip As String = entry.Key

            ' The test is strictly greater than 50, so a total of exactly 50 is left out.
            If cnt > 50 Then
                ''Use pc3 to derive which mailgroup/default labellist output use
                sb.Append(zip & "," & FindReverseLabelListCityStateMapping(labelListTable, zip) & "," & cnt.ToString() & "*")
            End If
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Collects sort-type records for the handlings the options request and returns how many it
    ''' added. Each Add is paired with one increment, while the in-place replacements change no
    ''' count, so the result equals the number of items appended. With any Simple option, one record
    ''' is added per selected option. Otherwise Automation, Machinable, Presorted and CoTraying
    ''' choose handlings 2 and 3, 3 alone, or 4, with fallback between 3 and 4.
    ''' </summary>
    Private Function FindSortInformation(usSortDetails As USSortOptions,
                                         ByRef usSortType As List(Of USSortTypeStructure)) As Integer
        ''usStructureCnt stores how many number of sort type structure to be generated
        ''usStructureCnt can be up to total number of level in sort type structure
        Dim usStructureCnt As Integer = 0
        ''Storing information whether user wants to output simple cr/sort method.
        Dim simpleSort As Boolean = usSortDetails.SimpleCarrierRoute OrElse
                                    usSortDetails.SimpleCarrierRouteAutomation OrElse
                                    usSortDetails.SimpleCarrierRouteMachinable OrElse
                                    usSortDetails.SimpleCarrierRouteNonMachinable
        ''If the user wants to output simple options (CR, Automation, Mechanizable and NonMechanizable, Presort, Cotray etc)
        ''Populating sortTypeStructure array element accordingly
        If simpleSort OrElse usSortDetails.SimpleAutomation OrElse usSortDetails.SimpleMachinable _
            OrElse usSortDetails.SimpleNonMachinable OrElse usSortDetails.SimplePresort OrElse usSortDetails.SimpleCotrayed Then
            ' Merged adds handling 6 first in both modes, so it sits at the front of the list and
            ' is outranked by any later non-Nothing record in CountDropShip.
            If usSortDetails.Merged Then
                usSortType.Add(FindUsSortType(usSortDetails, 6))
                usStructureCnt += 1
            End If
            If simpleSort Then
                ' One handling-1 record covers all four simple carrier-route variants.
                usSortType.Add(FindUsSortType(usSortDetails, 1))
                usStructureCnt += 1
            End If
            If usSortDetails.SimpleAutomation Then
                ' These flag assignments change only usSortDetails. FindUsSortType reads none of
                ' the Automation, Machinable or Simple flags, so they do not alter the lookups
                ' made here.
                usSortDetails.Automation = True
                usSortType.Add(FindUsSortType(usSortDetails, 2))
                usStructureCnt += 1
            End If
            If usSortDetails.SimpleMachinable Then
                usSortType.Add(FindUsSortType(usSortDetails, 3))
                usStructureCnt += 1
                usSortDetails.Machinable = True
            End If
            If usSortDetails.SimpleNonMachinable Then
                ' Non-machinable and presort both request handling 4, so selecting both adds the
                ' same record twice.
                usSortType.Add(FindUsSortType(usSortDetails, 4))
                usStructureCnt += 1
            End If
            If usSortDetails.SimplePresort Then
                usSortType.Add(FindUsSortType(usSortDetails, 4))
                usStructureCnt += 1
            End If
            If usSortDetails.SimpleCotrayed Then
                ' Cotrayed requests handling 5. Being added last, it decides CountDropShip's table
                ' names whenever it is found.
                usSortType.Add(FindUsSortType(usSortDetails, 5))
                usStructureCnt += 1
            End If
        Else
            ''Simple selection is not made.
            ''So finding sort types based on normal user preference.
            If usSortDetails.Merged Then
                usSortType.Add(FindUsSortType(usSortDetails, 6))
                usStructureCnt += 1
            End If
            If simpleSort Then
                usSortType.Add(FindUsSortType(usSortDetails, 1))
                usStructureCnt += 1
            End If
            ' Presorted False alone is enough to take this branch, even when Automation and
            ' Machinable are both False.
            If (usSortDetails.Automation AndAlso usSortDetails.Machinable) OrElse Not usSortDetails.Presorted OrElse usSortDetails.CoTraying Then
                usSortDetails.SimpleAutomation = True
                usSortDetails.SimpleMachinable = True
                ''Machinable and automation
                usSortType.Add(FindUsSortType(usSortDetails, 2))
                usStructureCnt += 1
                ' Handling 3 is added after 2 so that CountDropShip, which reads from the end,
                ' prefers the machinable record.
                usSortType.Add(FindUsSortType(usSortDetails, 3))
                usStructureCnt += 1
                ''If there is no mapping in the sort type structue proirity settings
                ''need to try non-machinable
                If usSortType(usStructureCnt - 1) Is Nothing Then
                    usSortDetails.SimpleMachinable = False
                    usSortDetails.SimpleNonMachinable = True
                    usSortType(usStructureCnt - 1) = FindUsSortType(usSortDetails, 4)
                End If
                ''Finally if only machinable is selected
            ElseIf usSortDetails.Machinable Then
                usSortDetails.SimpleMachinable = True
                usSortType.Add(FindUsSortType(usSortDetails, 3))
                usStructureCnt += 1
                ''Finally if only non machinable is selected
            ElseIf Not usSortDetails.Machinable Then
                usSortType.Add(FindUsSortType(usSortDetails, 4))
                usStructureCnt += 1
                usSortDetails.SimpleNonMachinable = True
                ''If there is no mapping in the sort type structue proirity settings
                ''need to try machinable
                If usSortType(usStructureCnt - 1) Is Nothing Then
                    usSortDetails.SimpleMachinable = True
                    usSortType(usStructureCnt - 1) = FindUsSortType(usSortDetails, 3)
                End If
            End If
        End If

        ' Equals usSortType.Count after this call. CountDropShip receives it but chooses its
        ' record by scanning the list itself.
        Return usStructureCnt
    End Function

End Class
