' Writes address-correction results into the AddListCor table through one prepared, parameterized
' OLE DB insert. The constructor binds the command and its 28 parameters once. SetValue then
' splits a server response into pipe-separated records with tab-separated fields and, for each
' record, calls Reset, fills the shared parameter objects through SaveData, SaveCorrectData and
' the casing helpers, updates the USCorResults counters and runs the insert, all inside one
' transaction per call. GetCorrectText turns the stored correction code into the readable text
' written to Correct_Text.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
''' <summary>
''' An instance holds one prepared command and one set of parameter objects, so SetValue can be
''' called repeatedly, once per server response, reusing them for every row.
''' </summary>
Public Class USAddress
    ''' <summary>
    ''' Zero-based positions of the tab-separated fields inside one result record; SetValue reads
    ''' each field as val(index), so these values must follow the field order of the response, which
    ''' differs from the column order of the insert.
    ''' </summary>
    Private Const IADDRESSID_INDEX As Short = 0
    Private Const VALID_INDEX As Short = 1
    Private Const FIRM_NAME_INDEX As Short = 2
    Private Const ADD_INDEX As Short = 3
    Private Const ADD2_INDEX As Short = 4
    Private Const CITY_INDEX As Short = 5
    Private Const STATE_INDEX As Short = 6
    Private Const ZIP_INDEX As Short = 7
    Private Const ZIP4_INDEX As Short = 8
    Private Const DP_INDEX As Short = 9
    Private Const CARRIER_ROUTE_INDEX As Short = 10
    Private Const URBANIZATION_INDEX As Short = 11
    Private Const POBOXTYPE_INDEX As Short = 12
    Private Const POBOXNUMBER_INDEX As Short = 13
    Private Const LACS_INDEX As Short = 14
    Private Const ELOT_INDEX As Short = 15
    Private Const DPV_INDEX As Short = 16
    Private Const ADD_TYPE_INDEX As Short = 17
    Private Const CORRECT_CODE_INDEX As Short = 18
    Private Const SUITE_LINK_FOOTNOTE_INDEX As Short = 19
    Private Const COUNTY_CODE_INDEX As Short = 20
    Private Const COUNTRY_INDEX As Short = 21

    ''' <summary>
    ''' Single insert command reused for every record. The parameter fields below are added to it
    ''' once in the constructor, so assigning a field's Value changes what the next ExecuteNonQuery
    ''' writes.
    ''' </summary>
    Private ReadOnly cmd As New OleDbCommand
    Private ReadOnly iAddressIDParam As New OleDbParameter("@iAddressID", OleDbType.Integer)
    ''' <summary>
    ''' Each text parameter is sized from a column constant because OleDbCommand.Prepare needs a
    ''' size on variable-length parameters; these sizes are separate from the cols sizes that
    ''' SaveData checks.
    ''' </summary>
    Private ReadOnly FirmNameParam As New OleDbParameter("@FirmName", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_FIRM_NAME_SIZE)
    Private ReadOnly Address1Param As New OleDbParameter("@Address1", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_ADD_SIZE)
    Private ReadOnly Address2Param As New OleDbParameter("@Address2", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_ADD2_SIZE)
    Private ReadOnly CityParam As New OleDbParameter("@City", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_CITY_SIZE)
    Private ReadOnly StateParam As New OleDbParameter("@State", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_STATE_SIZE)
    Private ReadOnly ZipParam As New OleDbParameter("@Zip", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_ZIP_SIZE)
    Private ReadOnly Zip4Param As New OleDbParameter("@Zip4", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_ZIP_4_SIZE)
    Private ReadOnly Zip9Param As New OleDbParameter("@Zip9", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_ZIP_9_SIZE)
    Private ReadOnly UrbanizationParam As New OleDbParameter("@Urbanization", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_URBANIZATION_SIZE)
    Private ReadOnly ValidParam As New OleDbParameter("@Valid", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_VALID_SIZE)
    Private ReadOnly AddressTypeParam As New OleDbParameter("@AddressType", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_ADDTYPE_SIZE)
    Private ReadOnly DeliveryPointParam As New OleDbParameter("@DeliveryPoint", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_DELIVERY_POINT_SIZE)
    Private ReadOnly CarrierRouteParam As New OleDbParameter("@CarrierRoute", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_CARRIER_ROUTE_SIZE)
    Private ReadOnly POBoxTypeParam As New OleDbParameter("@POBoxType", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_POBOXTYPE_SIZE)
    Private ReadOnly POBoxNumberParam As New OleDbParameter("@POBoxNumber", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_POBOXNUMBER_SIZE)
    Private ReadOnly LACSParam As New OleDbParameter("@LACS", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_LACS_SIZE)
    Private ReadOnly DPVParam As New OleDbParameter("@DPV", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_DPV_SIZE)
    Private ReadOnly ELOTParam As New OleDbParameter("@ELOT", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_ELOT_SIZE)
    Private ReadOnly BarcodeParam As New OleDbParameter("@Barcode", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_BARCODE_SIZE)
    Private ReadOnly CorrectParam As New OleDbParameter("@Correct", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_CORRECT_SIZE)
    Private ReadOnly CorrectTextParam As New OleDbParameter("@CorrectText", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_CORRECT_TEXT_SIZE)
    Private ReadOnly DefaultValueParam As New OleDbParameter("@DefaultValue", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_DEFAULT_SIZE)
    Private ReadOnly CommentParam As New OleDbParameter("@Comment", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_COMMENT_SIZE)
    Private ReadOnly SuiteLinkParam As New OleDbParameter("@SuiteLink", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_SUITELINK_SIZE)
    Private ReadOnly CountyCodeParam As New OleDbParameter("@CountyCode", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_COUNTY_CODE_SIZE)
    Private ReadOnly CountryParam As New OleDbParameter("@Country", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_COUNTRY_SIZE)
    Private ReadOnly StatusParam As New OleDbParameter("@Status", OleDbType.VarWChar, modCustom.C.ADDLIST_COLUMN_STATUS_SIZE)

    ''' <summary>
    ''' OLE DB binds parameters by position, not by name, so the Add calls below must stay in the
    ''' same order as the placeholders in the VALUES list; a new column needs its placeholder and
    ''' its Add call at the same position.
    ''' </summary>
    Public Sub New(ByRef con As OleDbConnection)
        cmd.Connection = con
        cmd.CommandType = CommandType.Text

        ' Bracketed column names are quoted identifiers, which is needed where a name such as ADD
        ' or Default is also an SQL keyword.
        cmd.CommandText =
          "INSERT INTO AddListCor " &
          "(iaddressid, [FIRM_NAME], [ADD], ADD2, CITY, [STATE], ZIP, ZIP_4, ZIP_9, URBANIZATION, VALID, AddType, DELIVERY_POINT, CARRIER_ROUTE, POBOXTYPE, POBOXNUMBER, LACS, DPV, ELOT, " &
          "BARCODE,Correct, Correct_Text, [Default], Comment, SuiteLink, COUNTY_CODE, COUNTRY, Status) " &
          "  values" &
          "(@iAddressID, @FirmName, @Address1, @Address2, @City, @State, @Zip, @Zip4, @Zip9, @Urbanization, @Valid, @AddressType, @DeliveryPoint, " &
          "@CarrierRoute, @POBoxType, @POBoxNumber, @LACS, @DPV, @ELOT, @Barcode, @Correct, @CorrectText, @DefaultValue, @Comment, @SuiteLink, @CountyCode, " &
          "@Country, @Status)"

        cmd.Parameters.Add(iAddressIDParam)
        cmd.Parameters.Add(FirmNameParam)
        cmd.Parameters.Add(Address1Param)
        cmd.Parameters.Add(Address2Param)
        cmd.Parameters.Add(CityParam)
        cmd.Parameters.Add(StateParam)
        cmd.Parameters.Add(ZipParam)
        cmd.Parameters.Add(Zip4Param)
        cmd.Parameters.Add(Zip9Param)
        cmd.Parameters.Add(UrbanizationParam)
        cmd.Parameters.Add(ValidParam)
        cmd.Parameters.Add(AddressTypeParam)
        cmd.Parameters.Add(DeliveryPointParam)
        cmd.Parameters.Add(CarrierRouteParam)
        cmd.Parameters.Add(POBoxTypeParam)
        cmd.Parameters.Add(POBoxNumberParam)
        cmd.Parameters.Add(LACSParam)
        cmd.Parameters.Add(DPVParam)
        cmd.Parameters.Add(ELOTParam)
        cmd.Parameters.Add(BarcodeParam)
        cmd.Parameters.Add(CorrectParam)
        cmd.Parameters.Add(CorrectTextParam)
        cmd.Parameters.Add(DefaultValueParam)
        cmd.Parameters.Add(CommentParam)
        cmd.Parameters.Add(SuiteLinkParam)
        cmd.Parameters.Add(CountyCodeParam)
        cmd.Parameters.Add(CountryParam)
        cmd.Parameters.Add(StatusParam)
        ' Prepare runs against the connection passed in, so that connection must already be open
        ' when the instance is created.
        cmd.Prepare()
    End Sub

    ''' <summary>
    ''' Clears the per-record parameters to empty strings before each record, so a value that
    ''' SaveData rejects as too long, or that a branch does not set, is written as empty rather than
    ''' carrying the previous row's value. CountryParam is not cleared here; every branch of the
    ''' Valid selection in SetValue assigns it.
    ''' </summary>
    Public Sub Reset()
        iAddressIDParam.Value = ""
        ValidParam.Value = ""
        FirmNameParam.Value = ""
        Address1Param.Value = ""
        Address2Param.Value = ""
        CityParam.Value = ""
        StateParam.Value = ""
        ZipParam.Value = ""
        Zip4Param.Value = ""
        Zip9Param.Value = ""
        DeliveryPointParam.Value = ""
        CarrierRouteParam.Value = ""
        UrbanizationParam.Value = ""
        POBoxTypeParam.Value = ""
        POBoxNumberParam.Value = ""
        ELOTParam.Value = ""
        LACSParam.Value = ""
        DPVParam.Value = ""
        SuiteLinkParam.Value = ""
        CountyCodeParam.Value = ""
        BarcodeParam.Value = ""
        CorrectParam.Value = ""
        CorrectTextParam.Value = ""
        AddressTypeParam.Value = ""
        StatusParam.Value = ""
        DefaultValueParam.Value = ""
        CommentParam.Value = ""
        AddressTypeParam.Value = String.Empty
    End Sub

    ''' <summary>
    ''' Inserts one row per record of a server response inside a single transaction on
    ''' db.connection. It returns an empty string for a too-short or server-error response and on
    ''' normal completion, the whole record text when a record's id is -1, or the exception message
    ''' on failure. currentPosition is the caller's variable, advanced once per row and handed to
    ''' FixStatus with totalRecords after each commit.
    ''' </summary>
    Public Function SetValue(ByRef resultString As String, ByRef cols As Dictionary(Of String, ColumnData), ByRef db As DBOLE, totalRecords As Integer,
                             ByRef currentPosition As Integer) As String
        ' The command has to run on the same connection the transaction is started on, so it is
        ' rebound here on every call.
        cmd.Connection = db.connection
        ' Collects comma-separated names of columns whose value was longer than the column size,
        ' appended by SaveData, SaveCorrectData and the lengthen step; it is declared once per
        ' call, outside the record loop.
        Dim doesNotFit As String = ""
        ' Default formatting options, used only by the mixed-case helpers on the unverified
        ' branch.
        Dim FFO As New FieldFormattingOptions

        Try
            ' The two-character prefix test below needs at least two characters; a shorter
            ' response is treated as nothing to store.
            If resultString.Length < 2 Then Return String.Empty
            ' A response that begins with a space and '<' is treated as a server error rather than
            ' record data; no transaction has been started yet at this point.
            If resultString.Substring(0, 2) = " <" Then
                MsgBox(Lt("An error occurred on the server"), MsgBoxStyle.OkOnly, "iAddress™")
                Return String.Empty
            End If
            Dim dbOLETransaction As OleDbTransaction = db.connection.BeginTransaction
            ' The Using disposes the transaction on every exit; a Return or exception before
            ' Commit disposes it uncommitted, which rolls back every row inserted so far in this
            ' call.
            Using dbOLETransaction
                ' OLE DB requires a command run on a connection with a pending transaction to
                ' carry that transaction, otherwise ExecuteNonQuery throws.
                cmd.Transaction = dbOLETransaction
                Dim newParseBuffer As String = resultString
                ' Records are separated by '|' and empty entries are dropped, so a trailing or
                ' doubled separator yields no empty record; for example "A||B|" gives two records.
                Dim val1() As String = newParseBuffer.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                For Each aRecord As String In val1
                    Reset()
                    ' Fields are split on tab with empty fields kept, so positions stay aligned
                    ' when a field is blank. The highest index read is COUNTY_CODE_INDEX, so a
                    ' record with fewer than 21 fields raises an index error that the outer Catch
                    ' handles.
                    Dim val() As String = aRecord.Split(New Char() {Convert.ToChar(9)})
                    iAddressIDParam.Value = val(IADDRESSID_INDEX)
                    ' An id starting with "Error " stops processing the remaining records; the
                    ' rows inserted before it are still committed after the loop.
                    If iAddressIDParam.Value.ToString.StartsWith("Error ") Then
                        If C.isDebugMode() Then
                            Exit For
                        Else
                            Exit For
                        End If
                    End If
                    ' An id of -1 ends the response early: the rows inserted so far are committed,
                    ' progress is reported, and the -1 record itself is returned to the caller
                    ' without being inserted.
                    If iAddressIDParam.Value.ToString.Equals("-1") Then
                        dbOLETransaction.Commit()
                        FixStatus(totalRecords, currentPosition)
                        Return aRecord
                    End If
                    ' This server-error marker returns before Commit, so the rows inserted earlier
                    ' in this call are rolled back when the Using disposes the transaction.
                    If iAddressIDParam.Value.ToString.StartsWith(" <") Then
                        MsgBox(Lt("An error occurred on the server"), MsgBoxStyle.OkOnly, "iAddress™")
                        Return String.Empty
                    End If
                    ' The second field holds the validation result: "32" stores C, "31" stores V,
                    ' anything else stores U. For U the country comes from the ZIP field: five
                    ' characters that parse as an integer give US (for example "02134"), a value
                    ' IsPC accepts gives CA, anything else leaves it blank.
                    Select Case val(VALID_INDEX)
                        Case Is = "32"
                            ValidParam.Value = "C"
                            CountryParam.Value = "US"
                        Case Is = "31"
                            ValidParam.Value = "V"
                            CountryParam.Value = "US"
                        Case Else
                            ValidParam.Value = "U"
                            Dim zip5 As Integer = 0
                            If val(ZIP_INDEX).Length = 5 And Integer.TryParse(val(ZIP_INDEX), zip5) Then
                                CountryParam.Value = "US"
                            Else
                                If IsPC(val(ZIP_INDEX)) Then
                                    CountryParam.Value = "CA"
                                Else
                                    CountryParam.Value = ""
                                End If
                            End If
                    End Select
                    ' Validated records (C or V) go through SaveData, which trims each value and
                    ' checks it against its column size in cols; unverified records in the Else
                    ' branch are copied without those size checks.
                    If ValidParam.Value.ToString <> "U" Then
                        SaveData(FirmNameParam, "FIRM_NAME", cols, val(FIRM_NAME_INDEX), doesNotFit)
                        SaveData(Address1Param, "ADD", cols, val(ADD_INDEX), doesNotFit)
                        SaveData(Address2Param, "ADD2", cols, val(ADD2_INDEX), doesNotFit)

                        SaveData(CityParam, "CITY", cols, val(CITY_INDEX), doesNotFit)
                        SaveData(StateParam, "STATE", cols, val(STATE_INDEX), doesNotFit)
                        SaveData(ZipParam, "ZIP", cols, val(ZIP_INDEX), doesNotFit)
                        ' Two-line output is applied only when at least one address line is blank
                        ' after trimming and the option is on; a record with both lines filled
                        ' keeps them as stored.
                        If (Address1Param.Value.ToString.Trim.Length = 0 Or Address2Param.Value.ToString.Trim.Length = 0) _
                           AndAlso ImpFile.USCorrectionOptions.Two_line_output Then

                            USCorMapTwoLine(Address1Param, Address2Param)

                        End If
                        ' When this option is on, each address line is upper-cased and passed
                        ' through the street-type and suite-type mapping functions; if the result
                        ' is longer than its column, the column name is added to doesNotFit and
                        ' the line saved before mapping is kept.
                        If ImpFile.USCorrectionOptions.Lengthen_address Then
                            Dim newdata As String = Address1Param.Value.ToString
                            newdata = USCorMapLongStreetType(newdata.ToUpper)
                            newdata = USCorMapLongSuiteType(newdata.ToUpper)
                            If cols.Item("ADD").Size < Len(newdata) Then
                                doesNotFit &=
                                    If(doesNotFit = "", "", ",") & "ADD"
                            Else
                                Address1Param.Value = newdata
                            End If

                            newdata = Address2Param.Value.ToString
                            newdata = USCorMapLongStreetType(newdata.ToUpper)
                            newdata = USCorMapLongSuiteType(newdata.ToUpper)
                            If cols.Item("ADD2").Size < Len(newdata) Then
                                doesNotFit &=
                                    If(doesNotFit = "", "", ",") & "ADD2"
                            Else
                                Address2Param.Value = newdata
                            End If
                        End If
                    Else
                        ' Unverified records keep the server's text, either through the mixed-case
                        ' helpers or upper-cased; with mixed case on, the state is stored exactly
                        ' as returned.
                        FirmNameParam.Value = val(FIRM_NAME_INDEX)
                        If ImpFile.USCorrectionOptions.Upper_lower_case Then
                            Address1Param.Value = AddressLineMixedCase(FFO, val(ADD_INDEX), False)
                            Address2Param.Value = AddressLineMixedCase(FFO, val(ADD2_INDEX), False)
                            CityParam.Value = CityMixedCase(FFO, val(CITY_INDEX))
                            StateParam.Value = val(STATE_INDEX)
                        Else
                            Address1Param.Value = val(ADD_INDEX).ToUpper
                            Address2Param.Value = val(ADD2_INDEX).ToUpper
                            CityParam.Value = val(CITY_INDEX).ToUpper
                            StateParam.Value = val(STATE_INDEX).ToUpper
                        End If

                        ' Only the ZIP is trimmed on this branch; the other fields keep any
                        ' surrounding spaces from the response.
                        ZipParam.Value = val(ZIP_INDEX).Trim
                    End If
                    ' This applies after both branches, so on the unverified branch the mixed-case
                    ' address lines and city pass through a second casing step.
                    If ImpFile.USCorrectionOptions.Upper_lower_case Then
                        Address1Param.Value = UpperLowerCaseData(Address1Param.Value.ToString())
                        Address2Param.Value = UpperLowerCaseData(Address2Param.Value.ToString())
                        CityParam.Value = UpperLowerCaseData(CityParam.Value.ToString())
                    End If
                    ' Each USCorResults counter in this loop is incremented at most once per
                    ' record, so the counters tally records, not codes.
                    If ZipParam.Value.ToString <> "" Then USCorResults.FiveDigitZipCount += 1
                    ' The barcode string is built in the order ZIP, ZIP+4, delivery point.
                    ' Example: ZIP "12345", ZIP+4 "6789" and delivery point "01" give
                    ' "12345678901"; it is cleared later if the DPV test fails.
                    BarcodeParam.Value = ZipParam.Value
                    SaveData(Zip4Param, "ZIP_4", cols, val(ZIP4_INDEX), doesNotFit)
                    BarcodeParam.Value = BarcodeParam.Value.ToString + Zip4Param.Value.ToString
                    ' Zip9 joins the last five ZIP characters and the last four ZIP+4 characters
                    ' with a hyphen, so "12345" and "6789" give "12345-6789"; without a ZIP+4 it
                    ' takes up to the last ten characters of the ZIP, and without a ZIP it stays
                    ' empty.
                    If Not String.IsNullOrWhiteSpace(ZipParam.Value.ToString) And Not String.IsNullOrWhiteSpace(Zip4Param.Value.ToString) Then
                        Zip9Param.Value = Right(ZipParam.Value.ToString.Trim, 5) & "-" & Right(Zip4Param.Value.ToString.Trim, 4)
                    Else
                        If Not String.IsNullOrWhiteSpace(ZipParam.Value.ToString) Then Zip9Param.Value = Right(ZipParam.Value.ToString.Trim, 10)
                    End If
                    ' Only the first two characters of the delivery point are kept and then
                    ' trimmed: "01X" becomes "01" and " 5" becomes "5"; an empty field stays
                    ' empty. This value is not checked against cols.
                    DeliveryPointParam.Value = val(DP_INDEX)
                    If DeliveryPointParam.Value.ToString.Length >= 2 Then
                        DeliveryPointParam.Value = Trim(DeliveryPointParam.Value.ToString().Substring(0, 2))
                    Else
                        If DeliveryPointParam.Value.ToString.Length = 1 Then
                            DeliveryPointParam.Value = Trim(DeliveryPointParam.Value.ToString.Substring(0, 1))
                        End If
                    End If
                    BarcodeParam.Value = BarcodeParam.Value.ToString + DeliveryPointParam.Value.ToString
                    SaveData(CarrierRouteParam, "CARRIER_ROUTE", cols, val(CARRIER_ROUTE_INDEX), doesNotFit)
                    If CarrierRouteParam.Value.ToString <> "" Then USCorResults.CRRTCount += 1
                    SaveData(UrbanizationParam, "URBANIZATION", cols, val(URBANIZATION_INDEX), doesNotFit)
                    SaveData(POBoxTypeParam, "POBOXTYPE", cols, val(POBOXTYPE_INDEX), doesNotFit)
                    SaveData(POBoxNumberParam, "POBOXNUMBER", cols, val(POBOXNUMBER_INDEX), doesNotFit)
                    ' LACS is stored without a column size check; because of Option Compare Text,
                    ' the equality tests also count lower-case "lya" or "ya".
                    LACSParam.Value = val(LACS_INDEX)
                    If LACSParam.Value.ToString = "LYA" OrElse LACSParam.Value.ToString = "YA" Then USCorResults.LacsCount += 1
                    SaveData(ELOTParam, "ELOT", cols, val(ELOT_INDEX), doesNotFit)
                    SaveData(DPVParam, "DPV", cols, val(DPV_INDEX), doesNotFit)
                    Dim dpvFlag As Boolean
                    ' StartsWith is not affected by Option Compare Text, so only upper-case Y, S
                    ' or D pass. Any other DPV value, including empty or one SaveData rejected as
                    ' too long, clears ZIP+4, delivery point, barcode, eLOT, default flag and
                    ' address type and downgrades the record to U.
                    If DPVParam.Value.ToString.StartsWith("Y") OrElse DPVParam.Value.ToString.StartsWith("S") OrElse
                        DPVParam.Value.ToString.StartsWith("D") Then
                        dpvFlag = True
                        USCorResults.DpvCount += 1
                        If Not String.IsNullOrWhiteSpace(ELOTParam.Value.ToString) Then USCorResults.ELotCount += 1
                        SaveData(AddressTypeParam, C.ADDLIST_COLUMN_ADDTYPE_NAME, cols, val(ADD_TYPE_INDEX), doesNotFit)
                        If Not String.IsNullOrWhiteSpace(DeliveryPointParam.Value.ToString) Then USCorResults.DPBCCount += 1
                        If Not String.IsNullOrWhiteSpace(Zip4Param.Value.ToString) Then USCorResults.Zip4Count += 1
                    Else
                        dpvFlag = False
                        Zip4Param.Value = ""
                        DeliveryPointParam.Value = ""
                        BarcodeParam.Value = ""
                        ValidParam.Value = "U"
                        ELOTParam.Value = ""
                        DefaultValueParam.Value = ""
                        AddressTypeParam.Value = ""
                    End If
                    ' The code is copied first because SaveCorrectData takes the array element by
                    ' reference and may strip a leading DF or RD from it.
                    Dim correctCode As String = val(CORRECT_CODE_INDEX)
                    SaveCorrectData(CorrectParam, CorrectTextParam, DefaultValueParam, cols, val(CORRECT_CODE_INDEX), doesNotFit)
                    ' High-rise and rural records are counted only when DPV passed, split by
                    ' whether SaveCorrectData set the default flag to Y.
                    If dpvFlag Then
                        If AddressTypeParam.Value.ToString = "H" Then
                            If "Y" = DefaultValueParam.Value.ToString Then
                                USCorResults.HighriseDefaultCount += 1
                            Else
                                USCorResults.HighriseExactCount += 1
                            End If
                        End If
                        If AddressTypeParam.Value.ToString = "R" Then
                            If "Y" = DefaultValueParam.Value.ToString Then
                                USCorResults.RuralDefaultCount += 1
                            Else
                                USCorResults.RuralExactCount += 1
                            End If
                        End If

                    End If

                    ' The A7 test reads the stored code. When the code did not fit its column,
                    ' CorrectParam is blank and it is not counted. The RD test reads the code as returned.
                    If IsCodeThere(CorrectParam.Value.ToString, "A7") Then
                        USCorResults.EwsRejectCount += 1
                    End If
                    If IsCodeThere(correctCode, "RD") Then
                        CommentParam.Value = "Y"
                        USCorResults.RDICount += 1
                    End If
                    '=====SUITELINK
                    SuiteLinkParam.Value = val(SUITE_LINK_FOOTNOTE_INDEX)
                    ' A SuiteLink footnote of exactly "A" is counted; the stored value is then cut
                    ' to its first ten characters without a cols size check.
                    If SuiteLinkParam.Value.ToString = "A" Then USCorResults.SuiteCount += 1
                    If SuiteLinkParam.Value.ToString.Length > 10 Then SuiteLinkParam.Value = SuiteLinkParam.Value.ToString.Substring(0, 10)


                    SaveData(CountyCodeParam, "COUNTY_CODE", cols, val(COUNTY_CODE_INDEX), doesNotFit)
                    Dim statusString As String = ""
                    ' Status collects, in list order, each two-character code from this 14-code
                    ' list that IsCodeThere reports in the stored Correct value. Example: if only
                    ' BB and CC are reported, Status is "BBCC"; if none are, Status becomes "A1".
                    Dim codeList As String = "AAA1BBCCF1G1M1M3N1P1P3RRR1U1"
                    ' 28 / 2 is a Double in Visual Basic, so Convert.ToInt32 turns it back into a
                    ' whole bound, giving pair offsets 0, 2, up to 26.
                    For i = 0 To Convert.ToInt32(codeList.Length / 2) - 1
                        If IsCodeThere(CorrectParam.Value.ToString, codeList.Substring(i * 2, 2)) Then
                            statusString = statusString + codeList.Substring(i * 2, 2)
                        End If
                    Next
                    If statusString = "" Then statusString = "A1"
                    StatusParam.Value = statusString
                    ' This counts every record that reaches this point, including rows that are
                    ' then marked NF.
                    USCorrectionRecordCount += 1
                    ' Any name in doesNotFit marks the row U with Correct set to NF; Status was
                    ' already derived from the Correct value before this overwrite.
                    If doesNotFit.Length > 0 Then
                        ValidParam.Value = "U"
                        CorrectParam.Value = "NF"
                    End If
                    ' Because currentPosition is passed by reference, the caller sees each
                    ' advance, and FixStatus receives the final value after the commit.
                    currentPosition += 1
                    cmd.ExecuteNonQuery()
                Next
                ' Reached after the last record or after an "Error " id; all rows inserted by this
                ' call become permanent together.
                dbOLETransaction.Commit()
            End Using
            FixStatus(totalRecords, currentPosition)
        Catch ex As Exception
            ' Any exception, such as an index error from a short record or a failed insert, is
            ' reported with this tag and its message returned; by then the Using has disposed any
            ' open transaction uncommitted.
            GenericException(ex, "IADD2094")
            Return ex.Message
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Builds mixed-case text by calling PCaps repeatedly with capitalization on and appending each
    ''' result; firstpass is True only for the first call. The loop ends only once working is empty,
    ''' so it depends on PCaps shortening working on each call. Empty input returns an empty string.
    ''' </summary>
    Private Function UpperLowerCaseData(data As String) As String
        Dim working As String = data
        Dim newdata As String = ""
        Dim firstpass As Boolean = True

        Dim ffo As New FieldFormattingOptions
        ffo.ruleCapitalization = True

        Do Until Len(working) <= 0
            newdata &= PCaps(ffo, working, firstpass)
            firstpass = False
        Loop
        UpperLowerCaseData = newdata
    End Function

    ''' <summary>
    ''' Trims value and stores it only when its length fits cols(fieldname).Size; otherwise the
    ''' field name is appended to doesNotFit. Example: with Size 5, " 123456 " trims to six
    ''' characters, so "ZIP" is appended and the parameter keeps the empty value Reset gave it.
    ''' fieldname must be a key in cols, or Dictionary.Item throws KeyNotFoundException.
    ''' </summary>
    Private Sub SaveData(ByRef [var] As OleDbParameter, fieldname As String, ByRef cols As Dictionary(Of String, ColumnData),
                         value As String,
                         ByRef doesNotFit As String)
        value = value.Trim
        If cols.Item(fieldname).Size < Len(value) Then
            doesNotFit &=
               If(doesNotFit = "", "", ",") & fieldname
        Else
            [var].Value = value
        End If
    End Sub

    ''' <summary>
    ''' For a code longer than one character, Default is Y when IsCodeThere finds DF and N
    ''' otherwise; shorter codes leave Default as Reset set it. One leading DF or RD is then removed
    ''' from the caller's value, so "DFAAA1" gives Default Y and Correct "AAA1". Errors are reported
    ''' through GenericError and not rethrown.
    ''' </summary>
    Private Sub SaveCorrectData(ByRef correct As OleDbParameter, ByRef correctText As OleDbParameter, ByRef defaultValue As OleDbParameter,
                                ByRef cols As Dictionary(Of String, ColumnData),
                                ByRef value As String, ByRef doesNotFit As String)
        Try
            If value.Length > 1 Then
                If IsCodeThere(value, "DF") Then
                    defaultValue.Value = "Y"
                Else
                    defaultValue.Value = "N"
                End If
                If value.StartsWith("DF") Or value.StartsWith("RD") Then
                    value = value.Substring(2)
                End If
            End If
            ' A code too long for its column leaves Correct and Correct_Text empty. Otherwise both
            ' are assigned, and Correct_Text keeps its text even when that text exceeds the
            ' column, with only the column name added to doesNotFit.
            If cols.Item("Correct").Size < value.Length Then
                doesNotFit &=
                        If(doesNotFit = "", "", ",") & "Correct"
            Else
                correct.Value = value
                correctText.Value = GetCorrectText(value)
                If cols.Item("Correct_Text").Size < correctText.Value.ToString.Length Then
                    doesNotFit &=
                        If(doesNotFit = "", "", ",") & "Correct_Text"
                End If
            End If
        Catch ex As Exception
            GenericError(Err, "IADD:2093b")
        End Try
    End Sub

    ''' <summary>
    ''' Reads data from the left as two-character codes and appends a comma and a label for each.
    ''' Example: "AAA1" gives "ZIP+4 Match,ZIP+4 Not Matched"; an odd length leaves a one-character
    ''' last code, so "AAA" gives "ZIP+4 Match,Unknown Code(A)". Empty data returns an empty string.
    ''' </summary>
    Private Function GetCorrectText(data As String) As String
        Dim a As String
        Dim holder As String = ""

        While Len(data) > 0
            ' With three or more characters left, two are taken and Mid(data, 3) keeps the rest;
            ' otherwise the one or two remaining characters form the last code and the loop ends.
            If Len(data) > 2 Then
                a = data.Substring(0, 2)
                data = Mid(data, 3)
            Else
                a = data
                data = ""
            End If
            ' Several codes share a label, such as E2 and E5, FF and FS, or MA, MB and M1, so the
            ' text alone does not identify the code; unmatched pairs appear as Unknown Code with
            ' the pair itself.
            Select Case a.ToUpper
                Case Is = "AA"
                    holder = holder & ",ZIP+4 Match"
                Case Is = "A1"
                    holder = holder & ",ZIP+4 Not Matched"
                Case Is = "A2"
                    holder = holder & ",Alias Street Name"
                Case Is = "A3"
                    holder = holder & ",Alternate Record"
                Case Is = "A4"
                    holder = holder & ",Small Town Default"
                Case Is = "A5"
                    holder = holder & ",Unique ZIP Default"
                Case Is = "A6"
                    holder = holder & ",High-rise Alternate"
                Case Is = "A7"
                    holder = holder & ",EWS rejection"
                Case Is = "A8"
                    holder = holder & ",Possible dual address"
                Case Is = "A9"
                    holder = holder & ",DPV used on ZIP4 multiple"
                Case Is = "AC"
                    holder = holder & ",ZIP4 Level county"
                Case Is = "AD"
                    holder = holder & ",Match to high-rise address"
                Case Is = "AN"
                    holder = holder & ",Result is Non-Deliverable"
                Case Is = "AO"
                    holder = holder & ",O-type Alias kept"
                Case Is = "AP"
                    holder = holder & ",P-type (Preferred) Alias."
                Case Is = "AQ"
                    holder = holder & ",Updated to unique zip"
                Case Is = "AU"
                    holder = holder & ",Unique ZIP default"
                Case Is = "BB"
                    holder = holder & ",DPV - all components"
                Case Is = "CC"
                    holder = holder & ",DPV Secondary number"
                Case Is = "C1"
                    holder = holder & ",DPV Secondary is required"
                Case Is = "DD"
                    holder = holder & ",City Name and/or State"
                Case Is = "D1"
                    holder = holder & ",City from non-mailing"
                Case Is = "D2"
                    holder = holder & ",Mailing ZIP4 differs from physical ZIP"

                Case Is = "EE"
                    holder = holder & ",Primary Address"
                Case Is = "E1"
                    holder = holder & ",Primary address direction or suffix"
                Case Is = "E2"
                    holder = holder & ",Street Name"
                Case Is = "E5"
                    holder = holder & ",Street Name"
                Case Is = "E3"
                    holder = holder & ",Address line standardized"
                Case Is = "E4"
                    holder = holder & ",Address line questionable"
                Case Is = "E6"
                    holder = holder & ",Extra Information cleared"
                Case Is = "E7"
                    holder = holder & ",Removed City and/or State"
                Case Is = "E8"
                    holder = holder & ",Address Information from Line1 was moved to Line2"

                Case Is = "FF"
                    holder = holder & ",Secondary Address/Unit Designator"
                Case Is = "FS"
                    holder = holder & ",Secondary Address/Unit Designator"
                Case Is = "F1"
                    holder = holder & ",Military"
                Case Is = "G1"
                    holder = holder & ",General Delivery"
                Case Is = "G4"
                    holder = holder & ",Out of range alias"


                Case Is = "II"
                    holder = holder & ",Firm and address swapped"
                Case Is = "I1"
                    holder = holder & ",PR Urb moved"
                Case Is = "I2"
                    holder = holder & ",PR Urb moved"
                Case Is = "HH"
                    holder = holder & ",Zipcode"
                Case Is = "H1"
                    holder = holder & ",Zipcode"


                Case Is = "JJ"
                    holder = holder & ",Last Line of Address"
                Case Is = "J1"
                    holder = holder & ",Failed Address (City, State, Zip match)"

                Case Is = "KK"
                    holder = holder & ",Multiple Match Address"
                Case Is = "K1"
                    holder = holder & ",Missing/Incorrect Directional"
                Case Is = "K2"
                    holder = holder & ",Missing/Incorrect Suffix"
                Case Is = "K3"
                    holder = holder & ",Missing/ Incorrect Zipcode"
                Case Is = "K4"
                    holder = holder & ",Missing/ Incorrect City name"
                Case Is = "K5"
                    holder = holder & ",Missing/ Incorrect PR Urb"
                Case Is = "K6"
                    holder = holder & ",Overlap in different CRs"


                Case Is = "LL"
                    holder = holder & ",LACSLink match"
                Case Is = "LM"
                    holder = holder & ",LACSLink ZIP+4 unconfirmed"


                Case Is = "MA"
                    holder = holder & ",ZIP4 - Street Number"
                Case Is = "MB"
                    holder = holder & ",ZIP4 - Street Number"
                Case Is = "M1"
                    holder = holder & ",ZIP4 - Street Number"
                Case Is = "MC"
                    holder = holder & ",ZIP4 - No Such Primary Number"
                Case Is = "MD"
                    holder = holder & ",ZIP4 - Firm Name"
                Case Is = "ME"
                    holder = holder & ",Cardinal Point rule"
                Case Is = "M3"
                    holder = holder & ",DPV - No Such Primary Number"

                Case Is = "NA"
                    holder = holder & ",ZIP4 - Unit Number"
                Case Is = "NB"
                    holder = holder & ",ZIP4 - Unit Number"
                Case Is = "NC"
                    holder = holder & ",Multiple Match Unit"
                Case Is = "N1"
                    holder = holder & ",DPV - Unit"

                Case Is = "P1"
                    holder = holder & ",ZIP4 - Missing RR/HC/PO Box"
                Case Is = "P2"
                    holder = holder & ",ZIP4 - Missing RR/HC/PO Box"
                Case Is = "P3"
                    holder = holder & ",DPV - Invalid RR/HC/PO BOX"
                Case Is = "PB"
                    holder = holder & ",Matched to PBSA"
                Case Is = "PD"
                    holder = holder & ",PO BOX Only Delivery"
                Case Is = "Q1"
                    holder = holder & ",PO Box"
                Case Is = "Q2"
                    holder = holder & ",PO Box"

                Case Is = "RR"
                    holder = holder & ",DPV - CMRA"
                Case Is = "R1"
                    holder = holder & ",DPV - CMRA, no PMB"
                Case Is = "R7"
                    holder = holder & ",DPV - Phantom CR"

                Case Is = "S1"
                    holder = holder & ",Seasonal Info"
                Case Is = "S2"
                    holder = holder & ",SuiteLink added"
                Case Is = "S3"
                    holder = holder & ",STOPLink"
                Case Is = "S4"
                    holder = holder & ",SuiteLink - Unit"

                Case Is = "TA"
                    holder = holder & ",Trailing alpha in primary number"
                Case Is = "TD"
                    holder = holder & ",DP TotalDPS algorithm."

                Case Is = "UA"
                    holder = holder & ",ZIP4 - PR Urb"
                Case Is = "UB"
                    holder = holder & ",PR Urb valid"
                Case Is = "UC"
                    holder = holder & ",PR Urb not verified"
                Case Is = "UD"
                    holder = holder & ",PR Urb not verified"
                Case Is = "U1"
                    holder = holder & ",ZIP4 - Unique Zipcode"

                Case Is = "X1"
                    holder = holder & ",IntelliZIP match"

                Case Is = "Z1"
                    holder = holder & ",ZIPMOVE no match/component change"
                Case Is = "Z0"
                    holder = holder & ",ZIPMOVE match"
                Case Is = "Z2"
                    holder = holder & ",ZIPMOVE no match/invalid new ZIP+4"
                Case Is = "ZC"
                    holder = holder & ",Z4Change"
                Case Is = "ZZ"
                    holder = holder & ",Invalid Code(ZZ)"

                Case Else
                    holder = holder & ",Unknown Code(" & a & ")"
            End Select
        End While
        ' Every label starts with a comma, so any non-empty result is longer than two characters,
        ' and Mid(holder, 2) removes only that leading comma.
        If Len(holder) > 2 Then holder = Mid(holder, 2)
        Return holder
    End Function
End Class
