' Tallies a mailing job's records by drop-ship destination and returns one pipe-delimited string
' with ASF, ADC and SCF sections. The constructor fills a fixed list of sort types keyed by mail
' class, piece type and handling code. FindSortInformation picks one row per requested stream
' through FindUsSortType, and CountDropShip uses the last row found to name the label-list tables
' it loads from pave.mdb. It then counts the job by three-digit ZIP prefix, maps each prefix to a
' label ZIP with FindLabelListZipMapping, sums the counts with CountString and has ReturnString
' keep totals above 50. Option Compare Text makes string = and <> case-insensitive throughout.
Option Compare Text

Public Class DropShip

    ''' <summary>
    ''' Lookup table of sort types, filled once by the constructor. Its order matters:
    ''' FindUsSortType scans from index 0 and returns the first row that matches. When two rows
    ''' share class, piece type and handling, the earlier one wins unless a forcing rule rejects it.
    ''' </summary>
    Private ReadOnly SortTypes As New List(Of USSortTypeStructure)
    ''' <summary>
    ''' Level indices run from 0 (LEVELCR) to 12 (LEVELMNDC) and address the 13 entries of each
    ''' row's RateCode, BundleSchemas, ContainerSchemas and PalletSchemas lists, so CountDropShip
    ''' reads the ADC entry at position 8 and the SCF entry at position 6. The values 10, 11 and 12
    ''' are also the matrix positions USSortTypeStructure reads for JustOrigin3Digit, Origin3Digit
    ''' and NoSchema3DigitBundle. Several rows also use LEVELOMADC as the plain number 10, so
    ''' renumbering these constants changes those readings too.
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
    Private Const LEVEL5DGS As Integer = 3 '5 digit sectional
    Private Const LEVELFSSF As Integer = 2
    Private Const LEVELFSSS As Integer = 1
    Private Const LEVELCR As Integer = 0
    Private Const LEVELNONE As Integer = -1

    ''' <summary>
    ''' Builds the sort-type table. Each row is a 70-value Object array in the positional layout
    ''' described above: four keys, BunMin with two flags, three tray minimums, seven origin flags
    ''' at positions 10 to 16, four blocks of 13 per-level strings, and AllowOverflow last. Line
    ''' breaks inside a row are only formatting, because USSortTypeStructure counts positions and
    ''' throws ArgumentException for any other length. Rows are appended in the order written, which
    ''' is the order FindUsSortType tries them.
    ''' </summary>
    Sub New()
        ' Class codes are strings because FindUsSortType compares them with MailClass.ToString(),
        ' so a MailClass of 101 selects the rows built with firstClass.
        Dim highPresort As String = ("100")
        Dim firstClass As String = ("101")
        Dim FCIPC As String = ("102")
        Dim standard As String = ("103")
        ' Piece types are matched against usSortDetails.PieceType with =, which ignores case under
        ' Option Compare Text, so a PieceType of "Flat" still selects the FLAT rows.
        ' FindUsSortType also compares PieceType with the literal "IRREGULARPARCEL" for its
        ' heavy-parcel rule.
        Dim pieceTypeCard As String = ("CARD")
        Dim pieceTypeLetter As String = ("LETTER")
        Dim pieceTypeFlat As String = ("FLAT")
        Dim pieceTypeParcel As String = ("PARCEL")
        Dim pieceTypeIrregularParcel As String = ("IRREGULARPARCEL")
        Dim pieceTypeIrregularParcelHeavy As String = ("IRREGULARPARCELHEAVYNOTUBE")
        ' n is a String set to Nothing, so a per-level entry can be Nothing rather than "".
        ' CountDropShip reads a Nothing pallet entry as a signal to use the container entry for
        ' that level. An empty string instead passes through as a schema name, which the
        ' IsNullOrWhiteSpace test then rejects, so no table is loaded for it.
        Dim n As String = Nothing
        'Class, PieceType, Handling, MailStream,
        ' Bun Min, Should Bundle(bool)->PackGroups, Should Group(bool), Tray Min, Percent Min, Weight Min, JustOrigin3Digit(bool=>mixed schemes)
        ' Origin3Digit; NoSchema3DigitBundle(bool), OriginJustNDC->NDC(bool=>mixed schemes)
        ' PalletOrigin(SCF,ADC,NDC,MADC), ContainerOrigin(SCF,ADC)
        ' RateCode1-12, BundleSchema1-12, TraySchema1-12, PalletSchema1-12, AllowOverflow(bool)
        'If ShouldBundle is False, when bundling at the 5-digit level for a tray, go to bundling at the ADC level
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeCard, 2, "AA",
                      1, False, False,
                      150, 0, 0,
                      False, True, False,
                      False,
                      True, False,
                      True,
                      "", "", "", "5B", "5B", "3B", "3B", "", "AB", "", "", "MB", "",
                      n, n, n, "L012", "", n, n, n, "L005", n, n, "L201B", n,
                      n, n, n, "L012", "", n, n, n, "L005", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L005", n, "L201B", "L004A", n, True}))
        ' Card row for handling 3. Compared with the handling-2 card row, it sets TrayPercentMin
        ' 85 in place of TrayPieceMin 150 and sets JustOrigin3Digit True. Its pallet block gives
        ' CountDropShip SCF schema L002C and ADC schema L005.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeCard, 3, "AC",
                      1, False, False,
                      0, 85, 0,
                      True, False, False,
                      False,
                      True, False,
                      False,
                      "", "", "", "", "", "AB", "AB", "", "AB", "", "", "MB", "",
                      n, n, n, n, n, "L002A", n, n, "L005", n, n, "L201B", n,
                      n, n, n, n, n, "L002A", n, n, "L005", n, n, "L201B", n,
                      n, n, n, n, n, n, "L002C", n, "L005", n, "L201B", "L004A", n, False}))
        ' None of the high-presort letter rows is a tray stream. With ForceSortType TRAY, the
        ' first pass of FindUsSortType therefore rejects every one of them, and the second pass
        ' still returns this row for handling 2.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeLetter, 2, "AA",
                      1, False, False,
                      150, 0, 0,
                      False, False, False,
                      False,
                      True, False,
                      True,
                      "", "", "", "5B", "5B", "3B", "3B", "", "AB", "", "", "MB", "",
                      n, n, n, "L012", "", n, n, n, "L005", n, n, "L201B", n,
                      n, n, n, "L012", "", n, n, n, "L005", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L005", n, "L201B", "L004A", n, True}))
        ' Handling-3 letter row. Unlike the handling-3 card row, it leaves JustOrigin3Digit False,
        ' and its bundle and container blocks hold nothing below the ADC position, where both name
        ' L005.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeLetter, 3, "AC",
                      1, False, False,
                      0, 85, 0,
                      False, False, False,
                      False,
                      True, False,
                      True,
                      "", "", "", "", "", "", "AB", "", "AB", "", "", "MB", "",
                      n, n, n, n, n, n, n, n, "L005", n, n, "L201B", n,
                      n, n, n, n, n, n, n, n, "L005", n, n, "L201B", n,
                      n, n, n, n, n, n, "L002C", n, "L005", n, "L201B", "L004A", n, False}))
        ' Handling-4 letter row with ShouldBundle True and BunMin set to LEVELOMADC, the integer
        ' 10. Its pallet block gives SCF schema L002C and ADC schema L004A.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeLetter, 4, "AB",
                      LEVELOMADC, True, False,
                      0, 85, 0,
                      False, True, False,
                      False,
                      True, False,
                      False,
                      "", "", "", "", "5D", "3D", "3D", "", "MD", "", "", "MD", "",
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L004A", n, "L201B", "L004A", n, False}))
        ' First high-presort flat row for handling 2 (stream AD). The BH row further down has the
        ' same class, piece type and handling, so this row normally wins. With ForceSortType TRAY,
        ' this row fails the tray-stream test and the BH row is returned instead.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeFlat, 2, "AD",
                      LEVELOMADC, True, False,
                      0, 75, 0,
                      False, True, True,
                      False,
                      True, False,
                      False,
                      "", "", "", "", "5B", "3B", "", "", "AB", "", "", "MB", "",
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L004A", n, "L201B", "L004A", n, False}))
        ' Stream AE with ShouldBundle True. Under ForceSortType TRAY, an AE or AW row passes only
        ' when ShouldBundle is False, so this row is skipped and the later handling-4 AE row
        ' (BunMin 1, ShouldBundle False) is returned. Without forcing, this row comes first and
        ' wins.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeFlat, 4, "AE",
                      LEVELOMADC, True, False,
                      0, 75, 0,
                      False, True, True,
                      False,
                      True, False,
                      False,
                      "", "", "", "", "PRESORT", "PRESORT", "", "", "PRESORT", "", "", "PRESORT", "",
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L004A", n, "L201B", "L004A", n, False}))
        ' The handling-5 AW rows follow the same pattern as AE. This bundled row is returned
        ' unless a tray sort is forced; in that case the unbundled AW row further down is used.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeFlat, 5, "AW",
                      LEVELOMADC, True, False,
                      0, 75, 0,
                      False, True, True,
                      False,
                      True, False,
                      False,
                      "", "", "", "", "PRESORT", "PRESORT", "", "", "PRESORT", "", "", "PRESORT", "",
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L004A", n, "L201B", "L004A", n, False}))
        ' BH is one of the tray streams in FindUsSortType, so this is the handling-2 flat row
        ' chosen when a tray sort is forced. It uses TrayPieceMin 90 and AllowOverflow True, where
        ' the AD row uses TrayPercentMin 75 and AllowOverflow False.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeFlat, 2, "BH",
                      1, False, False,
                      90, 0, 0,
                      False, True, True,
                      False,
                      True, False,
                      False,
                      "", "", "", "", "5B", "3B", "", "", "AB", "", "", "MB", "",
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L004A", n, "L201B", "L004A", n, True}))
        ' Unbundled AE row for handling 4. It is reached only when forceTray rejects the bundled
        ' AE row above, because that row has the same keys and comes first.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeFlat, 4, "AE",
                      1, False, False,
                      90, 0, 0,
                      False, True, True,
                      False,
                      True, False,
                      False,
                      "", "", "", "", "PRESORT", "PRESORT", "", "", "PRESORT", "", "", "PRESORT", "",
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L004A", n, "L201B", "L004A", n, True}))
        ' Unbundled AW counterpart for handling 5, chosen the same way as the unbundled AE row
        ' above it.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeFlat, 5, "AW",
                      1, False, False,
                      90, 0, 0,
                      False, True, True,
                      False,
                      True, False,
                      False,
                      "", "", "", "", "PRESORT", "PRESORT", "", "", "PRESORT", "", "", "PRESORT", "",
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", "L002A", n, n, "L004A", n, n, "L201B", n,
                      n, n, n, n, "", n, "L002C", n, "L004A", n, "L201B", "L004A", n, True}))
        ' Only parcel row for high presort. Its schema blocks hold a value only at position 11, so
        ' CountDropShip finds Nothing at positions 6 and 8 in both the pallet and container
        ' blocks. When this stream is used, the ADC and SCF sections therefore come out as bare
        ' headers. TrayWeightMin holds the integer 10.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      highPresort, pieceTypeParcel, 4, "AF",
                      1, False, False,
                      0, 0, LEVELOMADC,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "", "", "", "", "", "", "", "", "", "", "", "SP", "",
                      n, n, n, n, n, n, n, n, n, n, n, "L201B", n,
                      n, n, n, n, n, n, n, n, n, n, n, "L201B", n,
                      n, n, n, n, n, n, n, n, n, n, n, "L201B", n, True}))
        'firstclass
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeLetter, 1, "AL",
                      LEVELOMADC, True, False,
                      0, 85, 0,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "CR", "", "", "", "5D", "3D", "", "", "", "", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, n, "", "L002A", n, n, n, n, n, n, n,
                      "", n, n, n, "", n, n, n, n, n, n, n, "L601", False}))
        ' AY repeats the AL row above except that ShouldBundle is False. AL comes first, so AY is
        ' returned for first-class letters only when PieceWeight is 3 or less, because
        ' forceLetters then rejects every other stream in the first pass.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeLetter, 1, "AY",
                      LEVELOMADC, False, False,
                      0, 85, 0,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "CR", "", "", "", "5D", "3D", "", "", "", "", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, n, "", "L002A", n, n, n, n, n, n, n,
                      "", n, n, n, "", n, n, n, n, n, n, n, "L601", False}))
        ' Handling-2 first-class letter row. Its pallet block has L002C at the SCF position but
        ' Nothing at the ADC position, so CountDropShip takes ADC schema L005 from the container
        ' block.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeLetter, 2, "AG",
                      1, False, False,
                      150, 0, 0,
                      False, True, False,
                      False,
                      False, False,
                      True,
                      "", "", "", "5B", "5B", "3B", "", "", "AB", "", "", "MB", "",
                      n, n, n, "L012", "", n, n, n, "L005", n, n, "L009A", n,
                      n, n, n, "L012", "", n, n, n, "L005", n, n, "L009A", n,
                      n, n, n, n, "", n, "L002C", "L602", n, "L601", n, n, "L601", True}))
        ' Handling-3 letter row. Under forceLetters (PieceWeight 3 or less), the first pass finds
        ' no handling-3 row because only AY passes that filter, and the second pass returns this
        ' row anyway.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeLetter, 3, "AI",
                      1, False, False,
                      150, 0, 0,
                      True, False, False,
                      False,
                      False, False,
                      True,
                      "", "", "", "", "", "", "", "AB", "AB", "", "", "MB", "",
                      n, n, n, n, n, n, n, n, "L005", n, n, "L009A", n,
                      n, n, n, n, n, n, n, n, "L005", n, n, "L009A", n,
                      n, n, n, n, "", n, "L002C", "L602", n, "L601", n, n, "L601", True}))
        ' Handling-4 letter row. The pallet block has L002AN at position 5 and L002C at the SCF
        ' position. Its ADC pallet entry is Nothing, so the ADC schema comes from container
        ' position 8, L004B.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeLetter, 4, "AH",
                      LEVELOMADC, True, False,
                      150, 0, 0,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "", "", "", "", "5D", "3D", "", "", "AD", "", "", "MD", "",
                      n, n, n, n, "", "L002A", n, n, "L004B", n, n, "L009A", n,
                      n, n, n, n, "", "L002A", n, n, "L004B", n, n, "L009A", n,
                      n, n, n, n, "", "L002AN", "L002C", "L602", n, "L601", n, n, "L601", False}))
        ' Handling-1 first-class flat row. Its pallet and container blocks are Nothing at both the
        ' SCF and ADC positions, so CountDropShip writes bare ADC and SCF headers when this stream
        ' is the one used.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeFlat, 1, "AM",
                      LEVELOMADC, True, False,
                      125, 0, 15,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "CR", "", "", "5B", "5B", "", "", "", "", "", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, "L001", "", n, n, n, n, n, n, n, n,
                      n, n, n, "L001", "", n, n, n, n, n, n, n, "L601", False}))
        ' Handling-2 flat row. The bundle block holds the combined name L008_L002A at position 5,
        ' but CountDropShip reads only positions 6 and 8 of the pallet and container blocks. Here
        ' that gives SCF L005 from the pallet block and ADC L004B from the container block.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeFlat, 2, "AJ",
                      LEVELOMADC, True, False,
                      125, 0, 15,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "", "SB", "SB", "5B", "5B", "3B", "3B", "AB", "AB", "AB", "", "MB", "MD",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004B", n, n, "L009A", n,
                      n, n, n, "L007", "", "L002A", "L005", "L602", "L004B", n, n, "L009A", n,
                      n, n, n, n, "", "L002A", "L005", "L602", n, "L601", n, n, "L601", False}))
        ' Same schemas as the handling-2 flat row, with SD, 5D, 3D, AD and MD rate codes in place
        ' of the B-suffixed ones.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeFlat, 4, "AK",
                      LEVELOMADC, True, False,
                      125, 0, 15,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "", "SD", "SD", "5D", "5D", "3D", "3D", "AD", "AD", "AD", "", "MD", "MD",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004B", n, n, "L009A", n,
                      n, n, n, "L007", "", "L002A", "L005", "L602", "L004B", n, n, "L009A", n,
                      n, n, n, n, "", "L002A", "L005", "L602", n, "L601", n, n, "L601", False}))
        ' Handling-5 flat row (stream BE). Its values match the handling-4 row, so FindUsSortType
        ' tells them apart only by handling code.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeFlat, 5, "BE",
                      LEVELOMADC, True, False,
                      125, 0, 15,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "", "SD", "SD", "5D", "5D", "3D", "3D", "AD", "AD", "AD", "", "MD", "MD",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004B", n, n, "L009A", n,
                      n, n, n, "L007", "", "L002A", "L005", "L602", "L004B", n, n, "L009A", n,
                      n, n, n, n, "", "L002A", "L005", "L602", n, "L601", n, n, "L601", False}))
        'NONMAIL = Container Only Origin Level5DigitNoPWT
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeFlat, 6, "AX",
                      LEVELOMADC, True, False,
                      125, 0, 15,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "CR", "", "", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, "L001", "", "L002A", "L002C", n, "L004B", n, n, n, n,
                      "", n, n, "L001", "", "L002AN", "L002C", "L602", n, "L601", n, n, "L601", False}))
        ' Handling-1 irregular-parcel row. Its pallet and container blocks hold only Nothing and
        ' empty strings, so it sets neither an ADC nor an SCF schema.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeIrregularParcel, 1, "AN",
                      LEVELOMADC, True, False,
                      125, 0, 15,
                      False, True, True,
                      False,
                      False, False,
                      False,
                      "CR", "", "", "", "5D", "", "", "", "", "", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, n, "", n, n, n, n, n, n, n, n,
                      "", n, n, n, "", n, n, n, n, n, n, n, n, False}))
        ' Handling-4 irregular-parcel row with OriginJustNDC (position 13) True and TrayPieceMin
        ' 1. Its blocks hold L601 only at positions 9 and 12, so the ADC and SCF sections stay
        ' empty.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeIrregularParcel, 4, "AN",
                      1, False, False,
                      1, 0, 0,
                      False, False, False,
                      True,
                      False, False,
                      False,
                      "", "", "", "", "", "", "", "", "", "NDC", "", "", "MNDC",
                      n, n, n, n, n, n, n, n, n, "L601", n, n, "L601",
                      n, n, n, n, n, n, n, n, n, "L601", n, n, "L601",
                      n, n, n, n, n, n, n, n, n, "L601", n, n, "L601", False}))
        ' Heavy variant sharing handling 4 and stream AN. Its piece type differs, so
        ' FindUsSortType picks it only for IRREGULARPARCELHEAVYNOTUBE pieces. It gives SCF schema
        ' L002C and no ADC schema.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeIrregularParcelHeavy, 4, "AN",
                      1, False, False,
                      0, 0, LEVELOMADC,
                      False, False, False,
                      True,
                      False, False,
                      False,
                      "", "", "", "5D", "5D", "", "3D", "", "", "NDC", "", "", "MNDC",
                      n, n, n, "L606", "", n, "L002C", n, n, "L601", n, n, "L601",
                      n, n, n, "L606", "", n, "L002C", n, n, "L601", n, n, "L601",
                      n, n, n, "L606", "", n, "L002C", n, n, "L601", n, n, "L601", False}))
        ' Handling-1 parcel row, laid out like the handling-1 irregular-parcel row above.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeParcel, 1, "BU",
                      LEVELOMADC, True, False,
                      125, 0, 15,
                      False, True, True,
                      False,
                      False, False,
                      False,
                      "CR", "", "", "", "5D", "", "", "", "", "", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, n, "", n, n, n, n, n, n, n, n,
                      "", n, n, n, "", n, n, n, n, n, n, n, n, False}))
        'This is kind of weird, handled the same way as irregular parcles can't have packed
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      firstClass, pieceTypeParcel, 3, "BU",
                      1, False, False,
                      0, 0, LEVELOMADC,
                      False, False, False,
                      True,
                      False, False,
                      False,
                      "", "", "", "", "", "", "", "", "", "NDC", "", "", "MNDC",
                      n, n, n, n, n, n, n, n, n, "L601", n, n, "L601",
                      n, n, n, n, n, n, n, n, n, "L601", n, n, "L601",
                      n, n, n, n, n, n, n, n, n, "L601", n, n, "L601", False}))
        'FCIPC
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeLetter, 1, "BN",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, False,
                      False,
                      "CR", "", "", "5B", "5B", "3B", "", "", "", "", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, n, "", "L002A", n, n, n, n, n, n, n,
                      "", n, n, n, "", n, n, n, n, n, n, "L009B", n, False}))
        ' Handling-2 FCIPC letter row. Pallet position 8 is L004C while the bundle and container
        ' blocks have L005 there, and CountDropShip prefers the pallet value. Position 6 is
        ' Nothing in both blocks, so the SCF section gets no entries.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeLetter, 2, "AP",
                      1, False, False,
                      150, 0, 0,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "", "", "", "5B", "5B", "3B", "", "", "AB", "", "", "MB", "",
                      n, n, n, "L012", "", "L002B2", n, n, "L005", n, n, "L009B", n,
                      n, n, n, "L012", "", "L002B2", n, n, "L005", n, n, "L009B", n,
                      n, n, n, "L012", "", "L002B2", n, n, "L004C", n, n, "L009B", n, False}))
        ' Handling-4 FCIPC letter row. The ADC schema is L004C from the pallet block, and SCF
        ' position 6 is Nothing in every block.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeLetter, 4, "AQ",
                      6, True, False,
                      24, 0, 0,
                      False, True, False,
                      False,
                      False, False,
                      False,
                      "", "", "", "", "5D", "3D", "", "", "AD", "", "", "MD", "",
                      n, n, n, n, "", "L002A", n, n, "L004C", n, n, "L009B", n,
                      n, n, n, n, "", "L002A", n, n, "L004C", n, n, "L009B", n,
                      n, n, n, n, "", "L002A", n, n, "L004C", n, n, "L009B", n, False}))
        ' Handling-1 FCIPC flat row. Container position 5 names L002A, but positions 6 and 8 are
        ' Nothing, which leaves the ADC and SCF sections empty.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeFlat, 1, "BO",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, False,
                      False,
                      "CR", "", "", "5D", "5D", "", "", "", "", "", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, "L001", "", "L002A", n, n, n, n, n, n, n,
                      n, n, n, "L001", "", n, n, n, n, n, n, "L009B", n, False}))
        ' AR and the BL row after it share class, piece type and handling 2. AR is returned by
        ' default. BL is in the tray-stream list, so ForceSortType TRAY makes FindUsSortType skip
        ' AR and return BL. The two rows differ only in pallet position 3: L001 here, L007 in BL.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeFlat, 2, "AR",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, True,
                      False,
                      "", "SB", "SB", "5B", "5B", "3B", "3B", "", "AB", "", "MB", "MB", "",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L001", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n, False}))
        'Same as above except REdbird even though we didn't know what to do for 2 digit and just guessed
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeFlat, 2, "BL",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, True,
                      False,
                      "", "SB", "SB", "5B", "5B", "3B", "3B", "", "AB", "", "MB", "MB", "",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n, False}))
        ' AS comes before BK with the same keys for handling 4, mirroring AR and BL: AS is the
        ' default and BK is the forced-tray choice.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeFlat, 4, "AS",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, True,
                      False,
                      "", "SD", "SD", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L001", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n, False}))
        ' BK, the tray-stream twin of AS, which carries L007 instead of L001 at pallet position 3.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeFlat, 4, "BK",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, True,
                      False,
                      "", "SD", "SD", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n, False}))
        ' BG and BM form the handling-5 pair. BG is chosen by default, and BM is chosen when a
        ' tray sort is forced because it is in the tray-stream list.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeFlat, 5, "BG",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, True,
                      False,
                      "", "SD", "SD", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L001", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n, False}))
        ' BM differs from BG only at pallet position 3, where it has L007 and BG has L001.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeFlat, 5, "BM",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, True,
                      False,
                      "", "SD", "SD", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L007", "", "L002A", "L002C", n, "L004C", n, "L201A", "L009B", n, False}))
        'NONMail
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      FCIPC, pieceTypeFlat, 6, "BF",
                      6, True, False,
                      24, 0, 0,
                      False, False, False,
                      False,
                      False, False,
                      False,
                      "", "", "", "5D", "5D", "3D", "3D", "", "AD", "", "MD", "MD", "",
                      n, n, n, n, n, n, n, n, n, n, n, n, n,
                      n, n, n, "L001", "", "L002A", n, n, "L004C", n, "L201A", "L009B", n,
                      n, n, n, "L001", "", "L002AN", "L002C", n, "L004C", n, "L201A", "L009B", n, False}))
        ' Standard rows put two flags per line, but the values still fill positions 10 to 16 in
        ' order. The standard class has no flat row for handling 3, so a machinable standard flat
        ' request gets Nothing from FindUsSortType; only the automation branch of
        ' FindSortInformation then substitutes the handling-4 row.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      standard, pieceTypeFlat, 1, "XX",
                      LEVELOMADC, True, False,
                      20, 0, 0,
                      False, False, False,
                      False, False,
                      False, False,
                      "CR", "", "", "5D", "5D", "", "", "", "", "", "", "", "",
                      "", n, n, n, n, n, n, n, n, n, n, n, n,
                      "", n, n, "L001", "", n, n, n, n, n, n, n, n,
                      "", n, n, "L001", "", n, n, n, n, n, n, n, "L601", False}))
        ' Handling-2 standard flat row with NDC at rate position 9. It gives SCF schema L002C from
        ' the pallet block and ADC schema L004B from the container block.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      standard, pieceTypeFlat, 2, "XX",
                      LEVELOMADC, True, False,
                      20, 0, 0,
                      False, False, False,
                      False, False,
                      False, False,
                      "", "SB", "SB", "5B", "5B", "3B", "3B", "AB", "AB", "NDC", "", "MB", "MB",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004B", n, n, "L009A", n,
                      n, n, n, "L007", "", "L002A", "L005", n, "L004B", n, n, "L009A", n,
                      n, n, n, n, "", "L002A", "L002C", "L602", n, "L601", n, n, "L601", False}))
        ' Handling-4 standard flat row with the same schemas as handling 2 and D-suffixed rate
        ' codes.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      standard, pieceTypeFlat, 4, "XX",
                      LEVELOMADC, True, False,
                      20, 0, 0,
                      False, False, False,
                      False, False,
                      False, False,
                      "", "SD", "SD", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "MD", "MD",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004B", n, n, "L009A", n,
                      n, n, n, "L007", "", "L002A", "L005", n, "L004B", n, n, "L009A", n,
                      n, n, n, n, "", "L002A", "L002C", "L602", n, "L601", n, n, "L601", False}))
        ' Position 15 (ContainerOriginSCF) is True here. Apart from the handling code, that is the
        ' only difference from the handling-4 standard flat row.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      standard, pieceTypeFlat, 5, "XX",
                      LEVELOMADC, True, False,
                      20, 0, 0,
                      False, False, False,
                      False, False,
                      True, False,
                      "", "SD", "SD", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "MD", "MD",
                      n, n, n, "L007", "", "L008_L002A", n, n, "L004B", n, n, "L009A", n,
                      n, n, n, "L007", "", "L002A", "L005", n, "L004B", n, n, "L009A", n,
                      n, n, n, n, "", "L002A", "L002C", "L602", n, "L601", n, n, "L601", False}))
        'Standard I ... first bundle, then tray, then presort
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      standard, pieceTypeIrregularParcel, 4, "XX",
                      LEVELOMADC, True, False,
                      LEVELOMADC, 0, 20,
                      False, False, False,
                      False, False,
                      False, False,
                      "", "", "", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "MD", "MD",
                      n, n, n, "L606", "", "L002A", n, n, "L004B", n, n, "L009B", n,
                      n, n, n, "L606", "", "L002A", "L002C", n, "L004B", n, n, "L009B", n,
                      n, n, n, "L001", "", "L002A", "L002C", "L602", n, "L601", n, n, "L601", False}))
        'not sure what "X1" does here.... XX without having bin sort?!?!
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      standard, pieceTypeIrregularParcel, 4, "X1",
                      1, False, False,
                      LEVELOMADC, 0, 20,
                      False, False, False,
                      False, False,
                      False, False,
                      "", "", "", "5D", "5D", "3D", "3D", "AD", "AD", "NDC", "", "MD", "MD",
                      n, n, n, "L606", "", "L002A", n, n, "L004B", n, n, "L009B", n,
                      n, n, n, "L606", "", "L002A", "L002C", n, "L004B", n, n, "L009B", n,
                      n, n, n, "L001", "", "L002A", "L002C", "L602", n, "L601", n, n, "L601", False}))
        ' Handling-3 standard parcel row. NDC appears at rate positions 7 and 9, and the pallet
        ' block ends with L602NB at position 7. Positions 6 and 8 are Nothing in both the pallet
        ' and container blocks, so it yields no ADC or SCF schema.
        SortTypes.Add(New USSortTypeStructure(New Object() {
                      standard, pieceTypeParcel, 3, "XX",
                      1, False, False,
                      LEVELOMADC, 0, 20,
                      False, False, False,
                      False, False,
                      False, False,
                      "", "", "", "5D", "5D", "", "", "NDC", "", "NDC", "", "", "MD",
                      n, n, n, "L606", "", n, n, n, n, "L601", n, n, "L601",
                      n, n, n, "L606", "", n, n, "L602", n, "L601", n, n, "L601",
                      n, n, n, "L606", "", n, n, "L602NB", n, "L601", n, n, "L601", False}))

    End Sub

    ''' <summary>
    ''' Adds count to the running total for lookup, creating the entry the first time the key is
    ''' seen. Blank keys are dropped, which is how prefixes that FindLabelListZipMapping could not
    ''' resolve stay out of the totals. Example: calls with the same key and counts 30 then 40 leave
    ''' that key at 70.
    ''' </summary>
    Private Sub CountString(ByVal lookup As String, ByRef mapOfZips As Dictionary(Of String, Integer), ByVal count As Integer)
        If Not String.IsNullOrWhiteSpace(lookup) Then
            If Not mapOfZips.ContainsKey(lookup) Then
                mapOfZips(lookup) = count
            Else
                mapOfZips(lookup) = mapOfZips(lookup) + count
            End If
        End If
    End Sub

    ''' <summary>
    ''' Chooses the sort-type row for one handling code in two passes. The first pass applies the
    ''' forcing rules and returns the first row, in list order, that passes them and matches
    ''' handling, mail class and piece type. If none does, the second pass drops the forcing rules
    ''' and returns the first row matching the three keys. Forcing is therefore a preference, and
    ''' Nothing comes back only when no row has those keys.
    ''' </summary>
    Private Function FindUsSortType(ByRef usSortDetails As USSortOptions, ByVal handling As Integer) As USSortTypeStructure
        ' ForceSortType is upper-cased before the comparison, so "tray" and "Tray" also force tray
        ' streams; ToUpper needs ForceSortType to be set.
        Dim forceTray As Boolean = usSortDetails.ForceSortType.ToUpper() = "TRAY"
        Dim forceLetters As Boolean = False
        Dim forceIrregularParcels As Boolean = False
        ' First-class pieces weighing 3 or less are steered to the AY stream. Example: a
        ' first-class flat of weight 2 asking for handling 2 finds no AY row with that handling,
        ' so the first pass fails and the second pass returns the AJ flat row.
        If usSortDetails.PieceWeight <= 3 AndAlso usSortDetails.MailClass = 101 Then
            forceLetters = True
        End If
        ' Standard irregular parcels weighing 10 * 16 = 160 or more are steered to the X1 stream.
        ' The XX row with the same class, piece type and handling 4 comes first in the list, so XX
        ' is returned without this rule, while the rule makes the first pass skip XX and return
        ' X1. For other handling codes no X1 row exists, and the second pass decides.
        If usSortDetails.MailClass = 103 AndAlso usSortDetails.PieceType = "IRREGULARPARCEL" AndAlso usSortDetails.PieceWeight >= 10 * 16 Then
            forceIrregularParcels = True
        End If
        Dim sortClass As String = usSortDetails.MailClass.ToString()
        Dim sortPieceType As String = usSortDetails.PieceType
        For handleIndex = 0 To (SortTypes.Count - 1) Step 1
            ' Handling is stored on each row as text, so the integer is converted first; handling
            ' 2 matches a row built with the number 2, which CStr stored as "2".
            If (handling.ToString() = SortTypes(handleIndex).Handling) Then
                ' Under forceTray, a row qualifies only when its stream is BH, BL, BK or BM, or is
                ' AE or AW with ShouldBundle False. String.Contains is an ordinal, case-sensitive
                ' test that Option Compare Text does not govern, unlike the = tests around it.
                If ((Not forceTray OrElse "|BH|BL|BK|BM|".Contains(SortTypes(handleIndex).MailStream) OrElse
                        ((SortTypes(handleIndex).MailStream = "AE" OrElse SortTypes(handleIndex).MailStream = "AW") AndAlso (Not SortTypes(handleIndex).ShouldBundle)))) Then
                    ' Little Tray forced to tray: No Bin Sequences
                    If (Not forceLetters OrElse SortTypes(handleIndex).MailStream = "AY") Then
                        ' Irregular parcels forced to tray: No Bin Secences
                        If (Not forceIrregularParcels OrElse SortTypes(handleIndex).MailStream = "X1") Then
                            ' A row's MailClass is one of the strings "100" to "103" set in the
                            ' constructor, compared here with the requested number converted to
                            ' text.
                            If (sortClass = SortTypes(handleIndex).MailClass) Then
                                If (sortPieceType = SortTypes(handleIndex).PieceType) Then
                                    Return SortTypes(handleIndex)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' Fallback pass that ignores forceTray, forceLetters and forceIrregularParcels, so a
        ' forced request with no matching stream still gets the default row. Example: a
        ' high-presort letter for handling 2 with ForceSortType TRAY fails every tray test above
        ' and receives the AA row here.
        For handleIndex = 0 To (SortTypes.Count - 1) Step 1
            If (handling.ToString() = SortTypes(handleIndex).Handling AndAlso sortClass = SortTypes(handleIndex).MailClass AndAlso sortPieceType = SortTypes(handleIndex).PieceType) Then
                Return SortTypes(handleIndex)
            End If
        Next
        ' Nothing means no row has this handling, class and piece type. FindSortInformation may
        ' replace it with another handling code, and CountDropShip skips Nothing entries.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the label_zip shared by every row for this three-digit prefix. It returns empty when
    ''' no row exists or when rows disagree, and CountString then drops the prefix. A blank
    ''' label_zip row is skipped rather than counted as a disagreement: rows "", "X", "X" give
    ''' "X". The table must not be Nothing.
    ''' </summary>
    Private Function FindLabelListZipMapping(ByRef LabelListTable As DataTable, ByVal zip As String) As String
        Dim foundRows() As DataRow = LabelListTable.Select("zip='" & zip & "'")
        Dim foundLabelZip As String = String.Empty
        For Each fRow In foundRows
            If String.IsNullOrWhiteSpace(FVS(fRow, "label_zip")) Then Continue For
            If String.IsNullOrWhiteSpace(foundLabelZip) Then
                foundLabelZip = FVS(fRow, "label_zip")
            End If
            ' Option Compare Text makes this <> case-insensitive, so label ZIPs that differ only
            ' in letter case count as agreeing, and the first one seen is returned.
            If foundLabelZip <> FVS(fRow, "label_zip") Then
                Return String.Empty
            End If
        Next
        Return foundLabelZip
    End Function

    ''' <summary>
    ''' Returns label_ID and label_state, joined by one space, from the first row whose label_zip
    ''' equals the given value, or an empty string when no row does. Later rows with the same
    ''' label_zip are never read, so if they hold different label_ID or label_state values, only the
    ''' first row's values appear in the output.
    ''' </summary>
    Private Function FindReverseLabelListCityStateMapping(ByRef LabelListTable As DataTable, ByVal zip As String) As String
        Dim foundRows() As DataRow = LabelListTable.Select("label_zip='" & zip & "'")
        For Each fRow In foundRows
            Return FVS(fRow, "label_ID") & Space(1) & FVS(fRow, "label_state")
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Counts the job table by drop-ship destination. It selects sort types for the requested
    ''' streams and takes ADC and SCF schema names from the last stream found. It loads those label
    ''' lists plus the fixed ASF list L010 from pave.mdb, groups the job's ZIP column by three-digit
    ''' prefix, and returns "P" followed by the ASF, ADC and SCF sections built by ReturnString.
    ''' FindSortInformation may change flags on usSortDetails along the way.
    ''' </summary>
    Public Function CountDropShip(ByVal jobDB As DBOLE, ByVal zipColName As String, ByVal tableName As String, ByRef usSortDetails As USSortOptions) As String
        ' Starts empty because FindSortInformation indexes this list by its own stream count when
        ' it swaps in a fallback row. The stream count it returns is not used here.
        Dim sortTypeIndexes As New List(Of USSortTypeStructure)
        FindSortInformation(usSortDetails, sortTypeIndexes)
        Dim asfSchema As String = (String.Empty)
        Dim adcSchema As String = (String.Empty)
        Dim scfSchema As String = (String.Empty)
        Dim asfOrderMapUncoded As New Dictionary(Of String, Integer)
        Dim adcOrderMapUncoded As New Dictionary(Of String, Integer)
        Dim scfOrderMapUncoded As New Dictionary(Of String, Integer)
        ' Walks backwards and stops at the first non-Nothing entry, so the last stream
        ' FindSortInformation added decides the schemas. Example: with SimpleAutomation and
        ' SimpleMachinable both set, the list holds the handling-2 row then the handling-3 row,
        ' and the handling-3 row is used. If every entry is Nothing, all three schemas stay empty
        ' and the result is "P|ASF||ADC||SCF|".
        For fIndex As Integer = sortTypeIndexes.Count - 1 To 0 Step -1
            If sortTypeIndexes(fIndex) IsNot Nothing Then
                ' The ASF table name is fixed, and it is set only once some stream has been found.
                asfSchema = "L010"
                ' Pallet entries take priority. The container entry for the same level is read
                ' only when the pallet entry is Nothing, and an empty pallet entry blocks that
                ' fallback.
                adcSchema = sortTypeIndexes(fIndex).PalletSchemas(LEVELADC)
                scfSchema = sortTypeIndexes(fIndex).PalletSchemas(LEVELSCF)
                If adcSchema Is Nothing Then
                    adcSchema = sortTypeIndexes(fIndex).ContainerSchemas(LEVELADC)
                End If
                If scfSchema Is Nothing Then
                    scfSchema = sortTypeIndexes(fIndex).ContainerSchemas(LEVELSCF)
                End If
                Exit For
            End If
        Next
        ' The label-list tables come from pave.mdb in the current US data directory, opened in
        ' DBOLE's READ mode.
        Dim dbFilePath As String = (AddDirSep(GetUSDataCurrentPath()) & "pave.mdb")
        Dim asfMapping As DataTable = Nothing
        Dim adcMapping As DataTable = Nothing
        Dim scfMapping As DataTable = Nothing
        Try
            ' Each schema's table is loaded only when the name is non-blank and the table exists,
            ' so a missing table leaves its mapping Nothing and its section empty. The DataTables
            ' are used after this Using block has closed the connection and while the job query
            ' runs.
            Using dropShipConnection As New DBOLE(dbFilePath, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "DB_PASSWORD")
                If Not String.IsNullOrWhiteSpace(asfSchema) AndAlso dropShipConnection.DoesTableExist(asfSchema) Then
                    asfMapping = dropShipConnection.GetDataTable("SELECT zip, label_ID, label_state, label_zip FROM " & asfSchema)
                End If
                If Not String.IsNullOrWhiteSpace(adcSchema) AndAlso dropShipConnection.DoesTableExist(adcSchema) Then
                    adcMapping = dropShipConnection.GetDataTable("SELECT zip, label_ID, label_state, label_zip FROM " & adcSchema)
                End If
                If Not String.IsNullOrWhiteSpace(scfSchema) AndAlso dropShipConnection.DoesTableExist(scfSchema) Then
                    scfMapping = dropShipConnection.GetDataTable("SELECT zip, label_ID, label_state, label_zip FROM " & scfSchema)
                End If
            End Using

            ' Groups the job table by the first three characters of the ZIP column and counts only
            ' values of length 3 or more. Each result row carries the prefix as PC3 and its record
            ' count as CNT.
            Using dataCommand As New OleDb.OleDbCommand("select left([" & zipColName & "],3) as PC3, count(*) as CNT from [" & tableName & "] where len([" & zipColName & "]) >= 3 group by left([" & zipColName & "],3)", jobDB.connection)
                Using dataReader As OleDb.OleDbDataReader = dataCommand.ExecuteReader
                    Do While dataReader.Read()
                        Dim zipValue As String
                        Dim zipCount As Integer

                        zipValue = FVS(dataReader, "PC3")
                        zipCount = FVI(dataReader, "CNT")
                        ' Each prefix is looked up separately in every loaded table, and its count
                        ' is added under the label ZIP it maps to. Example: prefixes 123 (120
                        ' records) and 124 (40 records) that both map to label ZIP 120 in the ADC
                        ' table leave adcOrderMapUncoded("120") at 160. A prefix whose rows
                        ' disagree, or that has no rows, adds nothing.
                        If asfMapping IsNot Nothing Then
                            CountString(FindLabelListZipMapping(asfMapping, zipValue), asfOrderMapUncoded, zipCount)
                        End If
                        If adcMapping IsNot Nothing Then
                            CountString(FindLabelListZipMapping(adcMapping, zipValue), adcOrderMapUncoded, zipCount)
                        End If
                        If scfMapping IsNot Nothing Then
                            CountString(FindLabelListZipMapping(scfMapping, zipValue), scfOrderMapUncoded, zipCount)
                        End If
                    Loop
                End Using
            End Using
            ' The result is "P" followed by the |ASF|, |ADC| and |SCF| headers, each followed by
            ' ReturnString's entries. asfSchema is never Nothing, so the ASF section always goes
            ' through ReturnString. A bare ADC or SCF header is written directly only when both
            ' the pallet and container entries were Nothing, and ReturnString produces the same
            ' bare header whenever its map is empty.
            Return "P" & If(asfSchema Is Nothing, "|ASF|", ReturnString(asfMapping, "ASF", asfOrderMapUncoded)) & If(adcSchema Is Nothing, "|ADC|", ReturnString(adcMapping, "ADC", adcOrderMapUncoded)) & If(scfSchema Is Nothing, "|SCF|", ReturnString(scfMapping, "SCF", scfOrderMapUncoded))
        Finally
            ' Runs whether the method returns or throws, disposing whichever label tables were
            ' loaded.
            If asfMapping IsNot Nothing Then
                asfMapping.Dispose()
            End If
            If adcMapping IsNot Nothing Then
                adcMapping.Dispose()
            End If
            If scfMapping IsNot Nothing Then
                scfMapping.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes one section: "|", type and "|", then one entry per label ZIP whose total exceeds 50,
    ''' made of the label ZIP, the label_ID and label_state text, the total and a closing "*".
    ''' Example: key 120 with 160 pieces gives "|ADC|120,ID ST,160*", while a total of exactly 50 is
    ''' left out. The table is searched only for keys in mapOfZips, which are filled only when that
    ''' table was loaded, so a Nothing table is never searched.
    ''' </summary>
    Private Function ReturnString(ByRef labelListTable As DataTable, ByVal type As String, ByRef mapOfZips As Dictionary(Of String, Integer)) As String
        Dim sb As New Text.StringBuilder("")
        sb.Append("|")
        sb.Append(type)
        sb.Append("|")
        For Each passOver As KeyValuePair(Of String, Integer) In mapOfZips
            Dim count = passOver.Value
            Dim lookup = passOver.Key
            If count > 50 Then
                sb.Append(lookup & "," & FindReverseLabelListCityStateMapping(labelListTable, lookup) & "," & count.ToString() & "*")
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Adds one sort-type row, or Nothing, to usSortType for each requested stream and returns how
    ''' many it added. Simple flags are honored one by one; otherwise the automation, machinable,
    ''' presorted and cotraying settings choose the handling codes, and the chosen flags are written
    ''' back to usSortDetails. Handling codes: 6 merged, 1 carrier route, 2 automation, 3
    ''' machinable, 4 non-machinable or presort, 5 cotrayed. Order matters because CountDropShip
    ''' uses the last non-Nothing entry.
    ''' </summary>
    Private Function FindSortInformation(ByVal usSortDetails As USSortOptions, ByRef usSortType As List(Of USSortTypeStructure)) As Integer
        Dim numStreams As Integer = 0
        ' simpleSort is True when any of the four carrier-route options is set; all four select
        ' handling 1.
        Dim simpleSort As Boolean = usSortDetails.SimpleCarrierRoute OrElse usSortDetails.SimpleCarrierRouteAutomation OrElse usSortDetails.SimpleCarrierRouteMachinable OrElse usSortDetails.SimpleCarrierRouteNonMachinable
        ' Any simple option takes this branch, where each set flag adds its own stream
        ' independently of the others.
        If simpleSort OrElse usSortDetails.SimpleAutomation OrElse usSortDetails.SimpleMachinable OrElse usSortDetails.SimpleNonMachinable OrElse usSortDetails.SimplePresort OrElse usSortDetails.SimpleCotrayed Then
            If usSortDetails.Merged Then
                usSortType.Add(FindUsSortType(usSortDetails, 6))
                numStreams += 1
            End If
            If simpleSort Then
                usSortType.Add(FindUsSortType(usSortDetails, 1))
                numStreams += 1
            End If
            If usSortDetails.SimpleAutomation Then
                ' The flags set on usSortDetails here and below record which streams were chosen.
                ' FindUsSortType does not read them, so they never change which rows this method
                ' receives.
                usSortDetails.Automation = True
                usSortType.Add(FindUsSortType(usSortDetails, 2))
                numStreams += 1
            End If
            If usSortDetails.SimpleMachinable Then
                usSortType.Add(FindUsSortType(usSortDetails, 3))
                numStreams += 1
                usSortDetails.Machinable = True
            End If
            If usSortDetails.SimpleNonMachinable Then
                usSortType.Add(FindUsSortType(usSortDetails, 4))
                numStreams += 1
            End If
            ' Presort uses handling 4, the same as non-machinable, so when both flags are set the
            ' same row is added twice.
            If usSortDetails.SimplePresort Then
                usSortType.Add(FindUsSortType(usSortDetails, 4))
                numStreams += 1
            End If
            If usSortDetails.SimpleCotrayed Then
                usSortType.Add(FindUsSortType(usSortDetails, 5))
                numStreams += 1
            End If
        Else
            If usSortDetails.Merged Then
                usSortType.Add(FindUsSortType(usSortDetails, 6))
                numStreams += 1
            End If
            If simpleSort Then
                usSortType.Add(FindUsSortType(usSortDetails, 1))
                numStreams += 1
            End If
            ' Automation with machinable, an unpresorted job, or cotraying each take this branch,
            ' which adds handling 2 then handling 3. Because Not Presorted alone qualifies, a job
            ' that is not presorted gets these two streams even when Automation and Machinable are
            ' both False.
            If (usSortDetails.Automation AndAlso usSortDetails.Machinable) OrElse ((Not usSortDetails.Presorted) OrElse usSortDetails.CoTraying) Then
                usSortDetails.SimpleAutomation = True
                usSortDetails.SimpleMachinable = True
                usSortType.Add(FindUsSortType(usSortDetails, 2))
                numStreams += 1
                usSortType.Add(FindUsSortType(usSortDetails, 3))
                numStreams += 1
                'If we can't make the machinable sort then count the streams as none machinable
                If usSortType(numStreams - 1) Is Nothing Then
                    ' usSortType(numStreams - 1) points at the handling-3 entry just added only
                    ' because the list arrived empty. When that entry is Nothing, the handling-4
                    ' row takes its place. Example: a standard flat job has no handling-3 row, so
                    ' the last entry becomes the standard handling-4 flat row.
                    usSortDetails.SimpleMachinable = False
                    usSortDetails.SimpleNonMachinable = True
                    usSortType(numStreams - 1) = FindUsSortType(usSortDetails, 4)
                End If
            ElseIf usSortDetails.Machinable Then
                ' Reached for machinable work that is presorted, not cotrayed and not automation.
                ' There is no fallback here, so a missing handling-3 row leaves Nothing in the
                ' list, which CountDropShip skips.
                usSortDetails.SimpleMachinable = True
                usSortType.Add(FindUsSortType(usSortDetails, 3))
                numStreams += 1
            ElseIf Not usSortDetails.Machinable Then
                ' Remaining case: not machinable. Handling 4 is added, and if that row is missing,
                ' handling 3 replaces it at the same position, leaving SimpleNonMachinable and
                ' SimpleMachinable both True.
                usSortType.Add(FindUsSortType(usSortDetails, 4))
                numStreams += 1
                usSortDetails.SimpleNonMachinable = True
                'If we can't make the non-machinable sort then count the streams as machinable
                If usSortType(numStreams - 1) Is Nothing Then
                    usSortDetails.SimpleMachinable = True
                    usSortType(numStreams - 1) = FindUsSortType(usSortDetails, 3)
                End If
            End If
        End If
        ' The count includes Nothing entries that no fallback replaced.
        Return numStreams
    End Function

    ''' <summary>
    ''' One sort-type row unpacked from the positional Object array built in DropShip.New. The
    ''' scalar values hold the row's keys, minimums and flags. The four lists hold one string per
    ''' level, indexed by the outer LEVEL constants from 0 (LEVELCR) to 12 (LEVELMNDC).
    ''' </summary>
    Private Class USSortTypeStructure

        ''' <summary>
        ''' Number of levels from LEVELCR (0) to LEVELMNDC (12). It sizes the four per-level blocks
        ''' and fixes the row length at 18 + 4 × 13 = 70.
        ''' </summary>
        Private Const NUMLEVELS As Integer = 13

        Private _MailClass As String 'This is the type of SortTypes the sort is. (Ie Standard mail).
        Private _PieceType As String
        Private _Handling As String 'This denotes what kind of sort is is. (Ie: Barcoded).
        Private _MailStream As String
        Private _BunMin As Integer 'This is the bundle minimum for the sort.
        Private _ShouldBundle As Boolean 'If this is true that means that the sort will be bundled.
        Private _ShouldGroup As Boolean
        ''' <summary>
        ''' _TrayPieceMin, _TrayPercentMin and _TrayWeightMin come from positions 7, 8 and 9 of the
        ''' row.
        ''' </summary>
        Private _TrayPieceMin As Integer
        Private _TrayPercentMin As Integer
        Private _TrayWeightMin As Integer
        ''' <summary>
        ''' Positions 10 to 16 of the row fill these seven flags in field order, ending with
        ''' _ContainerOriginADC.
        ''' </summary>
        Private _JustOrigin3Digit As Boolean
        Private _Origin3Digit As Boolean
        Private _NoSchema3DigitBundle As Boolean
        Private _OriginJustNDC As Boolean
        Private _PalletOriginSCF As Boolean
        Private _ContainerOriginSCF As Boolean
        Private _ContainerOriginADC As Boolean
        ''' <summary>
        ''' Positions 17 to 29, one rate code per level in level order; an empty string marks a
        ''' level with no code.
        ''' </summary>
        Private _RateCode As List(Of String)
        ''' <summary>
        ''' Positions 30 to 42, one bundle schema per level; entries may be Nothing or empty.
        ''' </summary>
        Private _BundleSchemas As List(Of String)
        ''' <summary>
        ''' Positions 43 to 55. CountDropShip falls back to this list when the pallet entry for the
        ''' same level is Nothing.
        ''' </summary>
        Private _ContainerSchemas As List(Of String)
        ''' <summary>
        ''' Positions 56 to 68, indexed by level, so entry 8 is the ADC schema and entry 6 the SCF
        ''' schema that CountDropShip reads first.
        ''' </summary>
        Private _PalletSchemas As List(Of String)
        ''' <summary>
        ''' Position 69, the final value of the row.
        ''' </summary>
        Private _AllowOverflow As Boolean

        Public Property MailClass() As String
            Get
                Return _MailClass
            End Get
            Set(ByVal Value As String)
                _MailClass = Value
            End Set
        End Property

        Public Property PieceType() As String
            Get
                Return _PieceType
            End Get
            Set(ByVal value As String)
                _PieceType = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as text, so FindUsSortType converts its integer handling code with ToString before
        ''' comparing.
        ''' </summary>
        Public Property Handling() As String
            Get
                Return _Handling
            End Get
            Set(ByVal value As String)
                _Handling = value
            End Set
        End Property

        Public Property MailStream() As String
            Get
                Return _MailStream
            End Get
            Set(ByVal value As String)
                _MailStream = value
            End Set
        End Property

        Public Property BunMin() As Integer
            Get
                Return _BunMin
            End Get
            Set(ByVal Value As Integer)
                _BunMin = Value
            End Set
        End Property

        Public Property ShouldBundle() As Boolean
            Get
                Return _ShouldBundle
            End Get
            Set(ByVal Value As Boolean)
                _ShouldBundle = Value
            End Set
        End Property

        Public Property ShouldGroup() As Boolean
            Get
                Return _ShouldGroup
            End Get
            Set(ByVal value As Boolean)
                _ShouldGroup = value
            End Set
        End Property

        Public Property TrayPieceMin() As Integer
            Get
                Return _TrayPieceMin
            End Get
            Set(ByVal value As Integer)
                _TrayPieceMin = value
            End Set
        End Property

        Public Property TrayPercentMin() As Integer
            Get
                Return _TrayPercentMin
            End Get
            Set(ByVal value As Integer)
                _TrayPercentMin = value
            End Set
        End Property

        Public Property TrayWeightMin() As Integer
            Get
                Return _TrayWeightMin
            End Get
            Set(ByVal value As Integer)
                _TrayWeightMin = value
            End Set
        End Property

        Public Property JustOrigin3Digit() As Boolean
            Get
                Return _JustOrigin3Digit
            End Get
            Set(ByVal value As Boolean)
                _JustOrigin3Digit = value
            End Set
        End Property

        Public Property Origin3Digit() As Boolean
            Get
                Return _Origin3Digit
            End Get
            Set(ByVal value As Boolean)
                _Origin3Digit = value
            End Set
        End Property

        Public Property NoSchema3DigitBundle() As Boolean
            Get
                Return _NoSchema3DigitBundle
            End Get
            Set(ByVal value As Boolean)
                _NoSchema3DigitBundle = value
            End Set
        End Property

        Public Property OriginJustNDC() As Boolean
            Get
                Return _OriginJustNDC
            End Get
            Set(ByVal value As Boolean)
                _OriginJustNDC = value
            End Set
        End Property

        Public Property PalletOriginSCF() As Boolean
            Get
                Return _PalletOriginSCF
            End Get
            Set(ByVal value As Boolean)
                _PalletOriginSCF = value
            End Set
        End Property

        Public Property ContainerOriginSCF() As Boolean
            Get
                Return _ContainerOriginSCF
            End Get
            Set(ByVal value As Boolean)
                _ContainerOriginSCF = value
            End Set
        End Property

        Public Property ContainerOriginADC() As Boolean
            Get
                Return _ContainerOriginADC
            End Get
            Set(ByVal value As Boolean)
                _ContainerOriginADC = value
            End Set
        End Property

        Public Property RateCode() As List(Of String)
            Get
                Return _RateCode
            End Get
            Set(ByVal value As List(Of String))
                _RateCode = value
            End Set
        End Property

        Public Property BundleSchemas() As List(Of String)
            Get
                Return _BundleSchemas
            End Get
            Set(ByVal value As List(Of String))
                _BundleSchemas = value
            End Set
        End Property

        Public Property ContainerSchemas() As List(Of String)
            Get
                Return _ContainerSchemas
            End Get
            Set(ByVal value As List(Of String))
                _ContainerSchemas = value
            End Set
        End Property

        ''' <summary>
        ''' CountDropShip reads this list at LEVELADC (8) and LEVELSCF (6), and uses
        ''' ContainerSchemas for any of those levels whose entry is Nothing.
        ''' </summary>
        Public Property PalletSchemas() As List(Of String)
            Get
                Return _PalletSchemas
            End Get
            Set(ByVal value As List(Of String))
                _PalletSchemas = value
            End Set
        End Property

        Public Property AllowOverflow() As Boolean
            Get
                Return _AllowOverflow
            End Get
            Set(ByVal value As Boolean)
                _AllowOverflow = value
            End Set
        End Property

        ''' <summary>
        ''' Unpacks a 70-value row by position. Values are converted with CStr, CInt and CBool, so
        ''' an element of the wrong kind, such as text where a number is expected, throws during
        ''' conversion.
        ''' </summary>
        Public Sub New(ByVal sortTypeMatrix() As Object)
            Dim errorString As String
            ' 18 + NUMLEVELS * 4 = 70: seventeen scalar values, four 13-entry blocks and
            ' AllowOverflow.
            If sortTypeMatrix.Length <> (18 + (NUMLEVELS * 4)) Then
                errorString = "Invalid US Sort Type Matrix"
                Throw New ArgumentException(Lt(errorString))
            End If
            _MailClass = CStr(sortTypeMatrix(0))
            _PieceType = CStr(sortTypeMatrix(1))
            _Handling = CStr(sortTypeMatrix(2))
            _MailStream = CStr(sortTypeMatrix(3))
            _BunMin = CInt(sortTypeMatrix(4))
            _ShouldBundle = CBool(sortTypeMatrix(5))
            _ShouldGroup = CBool(sortTypeMatrix(6))
            _TrayPieceMin = CInt(sortTypeMatrix(7))
            _TrayPercentMin = CInt(sortTypeMatrix(8))
            _TrayWeightMin = CInt(sortTypeMatrix(9))
            ' Positions 10 to 12 are read through the outer LEVELOMADC, LEVELMADC and LEVELMNDC
            ' constants (10, 11, 12), and position 13 through NUMLEVELS, so these reads shift if
            ' those constants change.
            _JustOrigin3Digit = CBool(sortTypeMatrix(LEVELOMADC))
            _Origin3Digit = CBool(sortTypeMatrix(LEVELMADC))
            _NoSchema3DigitBundle = CBool(sortTypeMatrix(LEVELMNDC))
            _OriginJustNDC = CBool(sortTypeMatrix(NUMLEVELS))
            _PalletOriginSCF = CBool(sortTypeMatrix(NUMLEVELS + 1))
            _ContainerOriginSCF = CBool(sortTypeMatrix(NUMLEVELS + 2))
            _ContainerOriginADC = CBool(sortTypeMatrix(NUMLEVELS + 3))
            _RateCode = New List(Of String)()
            ' From NUMLEVELS + 4 = 17 to 2 * NUMLEVELS + 3 = 29 gives 13 values, one per level.
            ' The three blocks after it use the same span shifted by 13 each time.
            For rateIndex = NUMLEVELS + 4 To (2 * NUMLEVELS) + 3
                _RateCode.Add(CStr(sortTypeMatrix(rateIndex)))
            Next
            _BundleSchemas = New List(Of String)()
            For bundleIndex = (2 * NUMLEVELS) + 4 To (3 * NUMLEVELS) + 3
                _BundleSchemas.Add(CStr(sortTypeMatrix(bundleIndex)))
            Next
            _ContainerSchemas = New List(Of String)()
            For containerIndex = (3 * NUMLEVELS) + 4 To (4 * NUMLEVELS) + 3
                _ContainerSchemas.Add(CStr(sortTypeMatrix(containerIndex)))
            Next
            _PalletSchemas = New List(Of String)()
            ' Positions 56 to 68. The list index equals the level constant, so PalletSchemas(8) is
            ' the ADC entry.
            For palletIndex = (4 * NUMLEVELS) + 4 To (5 * NUMLEVELS) + 3
                _PalletSchemas.Add(CStr(sortTypeMatrix(palletIndex)))
            Next
            ' 5 * NUMLEVELS + 4 = 69, the last element of the array.
            _AllowOverflow = CBool(sortTypeMatrix((5 * NUMLEVELS) + 4))
        End Sub

        ''' <summary>
        ''' Identifies a row as class, handling and piece type separated by spaces, for example "101
        ''' 2 LETTER".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return MailClass & Space(1) & Handling & Space(1) & PieceType
        End Function

    End Class

End Class
