' Builds Intelligent Mail barcode strings for mail pieces in the addlist table. It then either
' checks them, along with Tray and Pallet barcodes, against the stored values, or converts the
' stored piece barcodes between numeric and encoded form. A numeric piece barcode has two parts.
' The first is a tracker: a barcode identifier chosen from the bundle's OEL text, a service type
' identifier, then the mailer ID and a serial padded so that the two together take 15 digits. The
' second is a routing code built from ZIP, ZIP+4 and delivery point. GenerateOELDictionary maps
' each pallet/tray/bundle key made by PieceStandardID to its OEL, and both WriteIMBField and
' DecodeAllIMBS look pieces up in that map. WriteIMBField walks rows in ListOrder and advances one
' running serial per row, so stored serials must follow that order.
Option Explicit On
Imports System.Data.OleDb
Module modIMB
    Public Const IMBSERIALSITE As String = "IMBserial_get.jsp"
    ''' <summary>
    ''' Concatenates the barcode identifier, the service type identifier, the mailer ID and a serial
    ''' field that is always 15 - Len(MailerID) characters wide. So the mailer ID plus the serial
    ''' always take 15 characters. A serial of "" (used when serial numbering is off) yields a field
    ''' of all zeros.
    ''' </summary>
    Public Function GetTracker(ByRef sOptions As USSortOptions, ByRef mdo As EFileOptions, _
    MailerID As String, OEL As String, RateCode As String, serial As String) As String
        ' Pads on the left with as many zeros as the serial field is wide. This guarantees the
        ' string is at least that long before the cut below.
        Dim Tracker As String = New String("0"c, 15 - Len(MailerID))
        Tracker = Tracker & serial
        ' Keeps only the rightmost (15 - Len(MailerID)) characters. Example with a 9-digit mailer
        ' ID: the width is 6, and serial "42" gives "000000" & "42" = "00000042". Mid then starts
        ' at 1 + 8 - 6 = 3, giving "000042". A serial longer than the width loses its leading
        ' digits.
        Tracker = Mid(Tracker, 1 + Len(Tracker) - (15 - Len(MailerID)))

        ' GetIMBBarcodeIdentifier calls Contains on OEL, so a null is replaced with an empty
        ' string first. A piece with no OEL entry then takes the blank-OEL path.
        If OEL Is Nothing Then OEL = String.Empty
        Return GetIMBBarcodeIdentifier(sOptions, OEL, RateCode) & _
            GetIMBServiceTypeIdentifier(sOptions, mdo, RateCode) & _
            MailerID & Tracker

    End Function
    ''' <summary>
    ''' Returns the routing part as ZIP (5 digits), ZIP+4 (4 digits) and delivery point (2 digits).
    ''' Each part is reparsed with CInt, so leading zeros lost upstream are restored. Example:
    ''' "2134", "56", "7" gives "02134" &amp; "0056" &amp; "07" = "02134005607".
    ''' </summary>
    Public Function GetRouter(zip As String, zip4 As String, dp As String) As String
        Dim temp As String = Mid(zip & "00000", 1, 5)

        ' Empty ZIP+4 and delivery point become "0", so CInt does not fail and they format as
        ' "0000" and "00". The ZIP itself gets no default and must be numeric.
        If zip4 = "" Then zip4 = "0"
        If dp = "" Then dp = "0"

        temp = CInt(zip).ToString("00000") & CInt(zip4).ToString("0000") & CInt(dp).ToString("00")

        Return temp
    End Function

    ''' <summary>
    ''' Only the exact piece type "FLAT" gets a level-specific identifier. Every other piece type,
    ''' and any flat whose rate code does not end in "B", reaches the final return.
    ''' </summary>
    Public Function GetIMBBarcodeIdentifier(ByRef soptions As USSortOptions, OEL As String, RateCode As String) As String

        If soptions.PieceType = "FLAT" Then
            ' Carrier-route and firm levels are tested before the rate code, so they win
            ' regardless of the rate code. The "CR" test matches any OEL text containing those two
            ' letters.
            If OEL.Contains("FIRM") OrElse OEL.Contains("CAR-RT") OrElse _
            OEL.Contains("CR") Then
                Return Le("10")
            ElseIf RateCode.EndsWith("B") Then
                If OEL.Contains("5-DIGIT") Then
                    Return Le("20")
                ElseIf OEL.Contains("3-DIGIT") Then
                    Return Le("30")
                ElseIf OEL.Contains("MIXED ADC") OrElse OEL.Contains("MIXED AADC") Then
                    Return Le("50")
                ElseIf OEL.Contains("ADC") OrElse OEL.Contains("AADC") Then
                    Return Le("40")
                ElseIf String.IsNullOrWhiteSpace(OEL) Then
                    Return Le("00")
                Else
                    ' An unrecognised OEL only shows a message box. Execution then falls through
                    ' and returns the same default identifier as a blank OEL.
                    MsgBox(Lt("Unknown OEL (invalid barcode created):") & Space(1) & OEL, MsgBoxStyle.OkOnly, "iAddress™")
                End If
            End If
        End If

        Return Le("00")
    End Function
    ''' <summary>
    ''' Gets the Service type indentifier for the tray.
    ''' </summary>
    ''' <param name="soptions"></param>
    ''' <param name="RateCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIMBServiceTypeIdentifier(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, RateCode As String) As String
        ' Collects the service level as "F", "O" or "B". It then maps the level to a configured or
        ' default service type code.
        Dim serialLevel As String = ""


        ' Without the full-service flag "F" in the e-file options the level is always "B". Within
        ' full service, mail class and rate code decide between "F" and "O". Rate codes are
        ' compared exactly and case-sensitively.
        If mdo.SEG_FullService = "F" Then
            If soptions.MailClass = 100 Then

                serialLevel = "F"

            ElseIf soptions.MailClass = 101 Then

                ' Piece type is compared case-insensitively here, unlike GetIMBBarcodeIdentifier,
                ' which requires upper-case "FLAT".
                If String.Equals(soptions.PieceType, "Letter", StringComparison.OrdinalIgnoreCase) Then

                    If RateCode = "5B" OrElse RateCode = "AB" OrElse RateCode = "MB" Then
                        serialLevel = "F"

                    ElseIf RateCode = "WS" OrElse RateCode = "HDP" OrElse RateCode = "HD" OrElse RateCode = "CR" Then
                        serialLevel = "F"

                    End If

                ElseIf String.Equals(soptions.PieceType, "Flat", StringComparison.OrdinalIgnoreCase) Then

                    If RateCode = "5B" OrElse RateCode = "3B" OrElse RateCode = "AB" OrElse RateCode = "MB" Then
                        serialLevel = "F"

                    ElseIf RateCode = "HDP" OrElse RateCode = "HD" OrElse RateCode = "CR" OrElse RateCode = "PRESORT" Then
                        serialLevel = "F"

                    End If
                End If

            ElseIf soptions.MailClass = 103 Then
                If RateCode = "5B" OrElse RateCode = "3B" OrElse RateCode = "AB" OrElse RateCode = "MB" OrElse _
                    RateCode = "WS" OrElse RateCode = "HDP" OrElse RateCode = "HD" OrElse RateCode = "CR" Then
                    serialLevel = "F"

                End If

            ElseIf soptions.MailClass = 102 Then
                If String.Equals(soptions.PieceType, "Letter", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(soptions.PieceType, "Flat", StringComparison.OrdinalIgnoreCase) Then
                    If RateCode = "5B" OrElse RateCode = "3B" OrElse RateCode = "AB" OrElse RateCode = "MB" OrElse _
                        RateCode = "WS" OrElse RateCode = "HDP" OrElse RateCode = "HD" OrElse RateCode = "CR" Then
                        serialLevel = "F"

                    End If
                End If
            End If

            ' Any full-service piece whose class, piece type or rate code matched none of the
            ' lists above becomes "O".
            If String.IsNullOrEmpty(serialLevel) Then
                serialLevel = "O"
            End If
        Else
            serialLevel = "B"
        End If

        If Not "|F|B|P|O|".Contains("|" & serialLevel & "|") Then serialLevel = "B"

        ' A non-blank configured code overrides the table. ServiceTypeCodeB serves both "B" and
        ' "O". Example: full service, class 101, letter, rate "WS" gives level "F". If
        ' ServiceTypeCodeF is blank, the default for class 101 level "F" is "261".
        If serialLevel = "F" AndAlso Not String.IsNullOrWhiteSpace(soptions.ServiceTypeCodeF) Then
            Return soptions.ServiceTypeCodeF
        ElseIf (serialLevel = "B" OrElse serialLevel = "O") AndAlso Not String.IsNullOrWhiteSpace(soptions.ServiceTypeCodeB) Then
            Return soptions.ServiceTypeCodeB
        Else
            Return GetDefaultIMBServiceTypeIdentifier(soptions, serialLevel)
        End If
    End Function


    ''' <summary>
    ''' Gets the default service type identifier for the piece type, mail class and service level.
    ''' </summary>
    ''' <param name="serviceLevel">F, B, O or P</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDefaultIMBServiceTypeIdentifier(ByRef soptions As USSortOptions, serviceLevel As String) As String
        ' "000" is returned for any mail class or piece type the branches below do not list, such
        ' as a non-parcel class 104.
        Dim serialNumber As String = "000"


        ' Only the exact value "PARCEL" takes this branch, and its codes ignore serviceLevel. Any
        ' other piece type, "IRREGULARPARCEL" included, uses the class-and-level tables below.
        If soptions.PieceType = "PARCEL" Then
            If soptions.MailClass = 100 Then
                serialNumber = "001"
            ElseIf soptions.MailClass = 101 Then
                ' Class 101 parcels split on the ContentMarketing flag, giving "703" or "702".
                If soptions.ContentMarketing Then
                    serialNumber = "703"
                Else
                    serialNumber = "702"
                End If
            ElseIf soptions.MailClass = 103 Then
                serialNumber = "419"
            ElseIf soptions.MailClass = 104 Then

                serialNumber = "521"
            ElseIf soptions.MailClass = 105 Then
                serialNumber = "582"

            End If
        Else

            If soptions.MailClass = 100 Then

                Select Case serviceLevel
                    ' An empty level is treated like "B". Level "P" yields an empty string, which
                    ' leaves the tracker built from it three characters shorter.
                    Case "B", ""

                        serialNumber = "300"
                    Case "F"

                        serialNumber = "260"
                    Case "O"

                        serialNumber = "300"
                    Case "P"
                        serialNumber = ""
                End Select
            ElseIf soptions.MailClass = 102 Then


                Select Case serviceLevel
                    Case "B", ""

                        serialNumber = "704"
                    Case "F"

                        serialNumber = "264"
                    Case "O"
                        serialNumber = "704"
                    Case "P"
                        serialNumber = ""
                End Select
            ElseIf soptions.MailClass = 101 Then

                Select Case serviceLevel
                    Case "B", ""

                        serialNumber = "301"
                    Case "F"

                        serialNumber = "261"
                    Case "O"

                        serialNumber = "301"
                    Case "P"
                        serialNumber = ""
                End Select

            ElseIf soptions.MailClass = 103 Then
                Select Case serviceLevel
                    Case "B", ""

                        serialNumber = "401"
                    Case "F"

                        serialNumber = "265"
                    Case "O"
                        serialNumber = "401"
                    Case "P"
                        serialNumber = ""
                End Select

            End If
        End If
        Return serialNumber

    End Function
    ''' <summary>
    ''' Returns the service type code that will be displayed in the IMB barcode banner. 
    ''' </summary>
    ''' <param name="soptions"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIMBServiceTypeBanner(ByRef soptions As USSortOptions) As String
        ' The comparisons bind before Or, so this reads EsSignatureConfirmation Or (EsInsurance >
        ' 500). Insurance of exactly 500 gets the plain banner.
        If soptions.EsSignatureConfirmation Or soptions.EsInsurance > 500 = True Then
            ' The eVS suffix is added only when a shipping services file is being produced. It is
            ' added the same way in both branches.
            Return "USPS SIGNATURE TRACKING #" & If(soptions.DoShippingServicesFile, Le(" eVS"), String.Empty)
        Else
            Return "USPS TRACKING #" & If(soptions.DoShippingServicesFile, Le(" eVS"), String.Empty)
        End If
    End Function
    ''' <summary>
    ''' Routing Code: represents the destination ZIP Code. The structure is as follows:
    ''' 
    ''' ZIP Code - 5 digits
    ''' ZIP+4 Code - 4 digits
    ''' Delivery Point - 2 digits
    ''' </summary>
    ''' <param name="zipcode"></param>
    ''' <param name="zip_4Code"></param>
    ''' <param name="deliveryPoint"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIMBRoutingNumber(ByRef zipcode As String, ByRef zip_4Code As String, ByRef deliveryPoint As String) As String
        ' Builds a routing number part by part. Each part is padded with zeros only when it is
        ' shorter than its width and not empty. An empty part adds nothing, and a part already at
        ' or over its width is appended as is. Example: "501", "", "5" gives "00501" & "" & "05" =
        ' "0050105". GetRouter instead turns empty parts into zeros.
        Dim temp As String = ""
        If Len(zipcode) < 5 And Len(zipcode) > 0 Then
            temp = temp & CInt(zipcode).ToString("00000")
        Else
            temp = temp + zipcode
        End If

        If Len(zip_4Code) < 4 And Len(zip_4Code) > 0 Then
            temp = temp & CInt(zip_4Code).ToString("0000")
        Else
            temp = temp + zip_4Code
        End If

        If Len(deliveryPoint) < 2 And Len(deliveryPoint) > 0 Then
            temp = temp & CInt(deliveryPoint).ToString("00")
        Else
            temp = temp + deliveryPoint
        End If

        Return temp
    End Function
    ''' <summary>
    ''' Maps each bundle key to its OEL text. Rows with a null or empty OEL are left out, so lookups
    ''' for those bundles fail and callers treat them as blank.
    ''' </summary>
    Public Function GenerateOELDictionary(ByRef db As DBOLE) As Dictionary(Of String, String)
        Dim pieceDict As New Dictionary(Of String, String)
        Using cmdPieces As New OleDbCommand("SELECT PALLET, TRAY_NUM, BundleNum, OEL " & _
                                        "FROM addlist " & _
                                        "WHERE NOT OEL IS NULL AND OEL<>'' " & _
                                        "GROUP BY PALLET, TRAY_NUM, BundleNum, OEL", db.connection)
            Using rs As OleDbDataReader = cmdPieces.ExecuteReader
                Dim unit_id As String
                While rs.Read
                    ' The key comes from PieceStandardID, the same function WriteIMBField and
                    ' DecodeAllIMBS use for their lookups.
                    unit_id = PieceStandardID(FVI(rs, "PALLET"), FVI(rs, "TRAY_NUM"), FVI(rs, "BundleNum"))
                    pieceDict.Add(unit_id, FVS(rs, "OEL"))
                End While
            End Using
        End Using
        Return pieceDict
    End Function
    ''' <summary>
    ''' Gets the safe string of the PIECE.  Note: This can be used to compare pieces from different classes.
    ''' </summary>
    ''' <param name="Pallet"></param>
    ''' <param name="Tray"></param>
    ''' <param name="Bundle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PieceStandardID(Pallet As Integer, Tray As Integer, Bundle As Integer) As String
        ' Pads each part to four digits with D4. Example: pallet 3, tray 12, bundle 7 gives
        ' "000300120007". Parts keep a fixed width only for 0 to 9999; larger values widen their
        ' segment, and negatives gain a minus sign.
        Return Pallet.ToString("D4") & Tray.ToString("D4") & Bundle.ToString("D4")
    End Function
    ''' <summary>
    ''' Verifies the IMB field data. Returns the error messages, or an empty string when all barcodes match.
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="soptions"></param>
    ''' <param name="mdo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WriteIMBField(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, _
                                  MailerID As String, imbEncode As Boolean) As String

        ' Running number for tray barcodes. It starts from the same absolute serial as the pieces
        ' but steps by 10 per tray.
        Dim count As Integer

        ' A SerialStart of -1 turns serial numbering and serial checks off for pieces. The tray
        ' and pallet counters still start from its absolute value, 1.
        Dim serial As Integer = soptions.SerialStart
        Dim palletNum As Integer = 0
        ' Keyed by message text, so only the first mismatch of each kind is kept, with its actual
        ' and expected values.
        Dim errorBarcodesDict As New Dictionary(Of String, String)
        Try
            ' Returns before any reading if addlist has no Barcode column.
            If Not db.DoesFieldExist("addlist", "Barcode") Then
                Return Lt("Barcode column does not exist.")
            End If
            'Pallet display
            Dim palletdispSTR As Integer
            ' Loaded once before the piece reader opens. Every row is then matched to its bundle's
            ' OEL by key.
            Dim OELMap As Dictionary(Of String, String) = GenerateOELDictionary(db)

            ' Rows are read in ListOrder because the expected serial goes up by one per row in
            ' that order.
            Using cmd As New OleDbCommand("SELECT [iAddressID], [ListOrder], [PALLET], [TRAY_NUM], [BundleNum], [RATE_CODE], [USPS_IMB_SERIAL], [ZIP], [ZIP_4], [DELIVERY_POINT], [Barcode] FROM [addlist] WHERE Not [listorder] Is NULL ORDER BY [listorder]", db.connection)
                Using rs As OleDbDataReader = cmd.ExecuteReader
                    Dim BundleBarcode As String
                    Dim TrayID As String
                    Dim rate_code As String

                    Dim pallet_num As Integer
                    Dim zip As String
                    Dim zip_4 As String
                    Dim deliver_point As String
                    Dim tracker As String
                    Dim router As String

                    ' PAVE sorts go on with a fixed nine-digit mailer ID. Other sorts stop with an
                    ' error when no mailer ID is given.
                    If String.IsNullOrWhiteSpace(MailerID) Then
                        If soptions.IsPaveSort Then
                            MailerID = "123456789"
                        Else
                            Return Lt("Mailer ID does not exist.")
                        End If
                    End If
                    ' Tray and pallet counters both start from the absolute start serial. A start
                    ' of -1 makes both begin at 1.
                    count = Math.Abs(serial)
                    palletdispSTR = Math.Abs(serial)

                    ' Piece types are compared upper-case here. Types that are neither
                    ' letter/flat/card nor parcel check no piece barcodes, but tray and pallet
                    ' checks still run.
                    If soptions.PieceType = "LETTER" Or soptions.PieceType = "FLAT" Or soptions.PieceType = "CARD" Then
                        While rs.Read

                            palletNum = palletNum + 1

                            TrayID = FVS(rs, "ListOrder")
                            rate_code = FVS(rs, "RATE_CODE")
                            pallet_num = FVI(rs, "PALLET")
                            Dim numtray As Integer = FVI(rs, "TRAY_NUM")
                            Dim numbundle As Integer = FVI(rs, "BundleNum")
                            Dim IMBserial As Integer = FVI(rs, "USPS_IMB_SERIAL")
                            ' Math.Abs and ToString drop any leading zeros. GetRouter pads the
                            ' values back out, for example 2134 becomes "02134".
                            zip = Math.Abs(FVI(rs, "ZIP")).ToString
                            zip_4 = Math.Abs(FVI(rs, "ZIP_4")).ToString
                            deliver_point = Math.Abs(FVI(rs, "DELIVERY_POINT")).ToString
                            BundleBarcode = FVS(rs, "Barcode")

                        ' Rows with a blank ListOrder skip the barcode comparison but still
                        ' advance the serial below.
                        If Not String.IsNullOrWhiteSpace(TrayID) Then
                            Dim metaData As String = String.Empty
                            OELMap.TryGetValue(PieceStandardID(pallet_num, numtray, numbundle), metaData)
                            ' A serial of -1 passes "", so the expected tracker carries an
                            ' all-zero serial field.
                            tracker = GetTracker(soptions, mdo, MailerID, metaData, rate_code, If(serial = -1, "", CStr(serial)))
                            router = GetRouter(zip, zip_4, deliver_point)
                            If Not imbEncode Then 'Unencoded Tracker Barcodes
                                ' Unencoded mode compares the stored value with the full numeric
                                ' tracker followed by the routing string.
                                If BundleBarcode <> tracker & router Then
                                    If Not errorBarcodesDict.ContainsKey(Lt("Invalid IMB unencoded barcode match:")) Then
                                        errorBarcodesDict.Add(Lt("Invalid IMB unencoded barcode match:"), _
                                                                        Space(1) & Lt("Actual=") & Space(1) & BundleBarcode & _
                                                                        Le(" - ") & Lt("Expected=") & tracker & router)
                                    End If
                                End If
                            Else 'Encoded barcodes
                                ' Encoded mode runs the same numeric string through
                                ' Ext.OneCodeBars and compares the stored value with that result.
                                Dim currentTrackerRouter As String = Ext.OneCodeBars(tracker & router)
                                If Not String.IsNullOrWhiteSpace(currentTrackerRouter) Then
                                    If BundleBarcode <> currentTrackerRouter Then
                                        If Not errorBarcodesDict.ContainsKey(Lt("Invalid IMB encoded barcode match:")) Then
                                            errorBarcodesDict.Add(Lt("Invalid IMB encoded barcode match:"), _
                                                                  Space(1) & Lt("Actual=") & Space(1) & BundleBarcode & _
                                                                  Le(" - ") & Lt("Expected=") & currentTrackerRouter)
                                        End If
                                    End If
                                Else
                                    ' When the encoder returns nothing, PAVE sorts expect a stored
                                    ' "0". Other sorts show the tracker and router and stop the
                                    ' whole check.
                                    If soptions.IsPaveSort Then
                                        If BundleBarcode <> "0" Then 'Intentional Error
                                            If Not errorBarcodesDict.ContainsKey(Lt("Invalid IMB zero barcode match")) Then
                                                errorBarcodesDict.Add(Lt("Invalid IMB zero barcode match"), String.Empty)
                                            End If
                                        End If
                                    Else
                                        MsgBox("Failed to create IMB" & Environment.NewLine & "Tracker:" & Space(1) & tracker & Environment.NewLine & "Router:" & Space(1) & router, MsgBoxStyle.OkOnly, "iAddress™")
                                        Return Lt("Failed to create I.M.B.")
                                    End If
                                End If
                            End If
                            End If

                        ' The serial check runs even for rows whose barcode comparison was
                        ' skipped.
                        If serial <> -1 Then
                            If IMBserial <> serial Then
                                If Not errorBarcodesDict.ContainsKey(Lt("Invalid IMB serial match:")) Then
                                    errorBarcodesDict.Add(Lt("Invalid IMB serial match:"), Space(1) & IMBserial & Le(" - ") & serial)
                                End If
                            End If
                            serial = serial + 1
                            ' Wraps at the width of the serial field. Example: with a 9-digit
                            ' mailer ID the modulus is 10^6, so 999999 + 1 becomes 0.
                            serial = serial Mod (10 ^ (15 - Len(MailerID)))

                        End If

                            If palletNum >= 1000 Then palletNum = 0
                        End While
                ElseIf soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL" Then
                    Dim bundle_num As String
                        While rs.Read
                            Dim packageRateCode As String = FVS(rs, "RATE_CODE")
                            palletNum = palletNum + 1
                            router = String.Empty
                            tracker = String.Empty

                        If Not String.IsNullOrWhiteSpace(FVS(rs, "ListOrder")) Then

                            ' Parcel trackers start with "92" for a 9-digit mailer ID or "93" for
                            ' a 6-digit one. Any other length gets no prefix.
                            If Len(MailerID) = 9 Then
                                tracker = tracker & "92"
                            ElseIf Len(MailerID) = 6 Then
                                tracker = tracker & "93"
                            End If

                            tracker = tracker + GetIMBServiceTypeIdentifier(soptions, mdo, packageRateCode)

                            tracker = tracker & MailerID
                            If serial <> -1 Then
                                ' January 1 of the current year is the base date for the day-count
                                ' digit.
                                Dim EVSMAILDATE As Date = CDate(Year(Now) & "-01-01")
                                If soptions.IsPaveSort Then
                                    ' PAVE sorts measure from the base date to itself, so the
                                    ' digit is Floor(1 / 45) = 0. Other sorts use today. Example:
                                    ' 100 days after the base date gives Floor(101 / 45) = 2. The
                                    ' serial is then cut to 15 - Len(MailerID) digits.
                                    tracker = tracker & Floor((DateDiff(DateInterval.Day, EVSMAILDATE, EVSMAILDATE) + 1) / 45) & Strings.Right("000000000" & CStr(serial), 15 - Len(MailerID))
                                Else
                                    tracker = tracker & Floor((DateDiff(DateInterval.Day, EVSMAILDATE, Now) + 1) / 45) & Strings.Right("000000000" & CStr(serial), 15 - Len(MailerID))
                                End If


                                If FVI(rs, "USPS_IMB_SERIAL") <> serial Then
                                    If Not errorBarcodesDict.ContainsKey(Lt("Invalid package IMB serial number")) Then
                                        errorBarcodesDict.Add(Lt("Invalid package IMB serial number"), String.Empty)
                                    End If
                                End If
                                serial = serial + 1
                                serial = serial Mod (10 ^ (15 - Len(MailerID)))
                            End If
                            ' The check digit is computed over the whole tracker built so far,
                            ' prefix included.
                            tracker = tracker & GetIMPbCheckDigit(tracker)
                            bundle_num = tracker
                            If bundle_num = "" Then
                                Return Lt("Package Barcode Failure")
                            End If

                            ' The expected parcel barcode is the tracker with its check digit; no
                            ' routing code is appended.
                            If Not FVS(rs, "Barcode") = bundle_num Then
                                If Not errorBarcodesDict.ContainsKey(Lt("Invalid package IMB barcode:")) Then
                                    errorBarcodesDict.Add(Lt("Invalid package IMB barcode:"), Space(1) & Lt("Actual:") & Space(1) & FVS(rs, "Barcode") & Le(" - ") & Lt("Expected:") & Space(1) & bundle_num)
                                End If
                            End If

                        End If

                            If palletNum >= 1000 Then palletNum = 0

                        End While


                    End If

                    palletNum = 0

                End Using
            End Using

            ''''''''''''''''''''''''''''
            'Check routing information
            ''''''''''''''''''''''''''''
            Using rs1 As New OleDbCommand("select [id], [Barcode], [PKG_DEST], [Cin_Code], [Tray_process_code] from [Tray] order by [pallet_id], right([barcode],6)", db.connection), rs As OleDbDataReader = rs1.ExecuteReader
                While rs.Read
                    palletNum = palletNum + 1

                    ' The expected tray barcode joins several parts in order. First come the first
                    ' five characters of PKG_DEST, padded with "00" (so "021" becomes "02100").
                    ' Then Cin_Code, then the last character of Tray_process_code, then the mailer
                    ' ID. Next comes the counter padded to the serial width with its last digit
                    ' dropped. Last is "1" for a 6-digit mailer ID or "8" otherwise.
                    Dim trayBarcode As String = String.Concat({Left(FVS(rs, "PKG_DEST") & "00", 5),
                                     FVS(rs, "Cin_Code"),
                                                  Right(FVS(rs, "Tray_process_code"), 1),
                                     MailerID,
                                     Strings.Left(Strings.Right("000000000" & Trim(Str(count)), 15 - Len(MailerID)), 14 - Len(MailerID)),
                                     If(MailerID.Trim.Length = 6, "1", "8")})
                    If Not FVS(rs, "Barcode") = trayBarcode Then
                        If Not errorBarcodesDict.ContainsKey(Lt("IMB Tray barcode invalid:")) Then
                            errorBarcodesDict.Add(Lt("IMB Tray barcode invalid:"), Space(1) & FVS(rs, "Barcode") & Le(" - ") & trayBarcode)
                        End If

                    End If

                    count = count + 10
                    count = count Mod (10 ^ (15 - Len(MailerID)))
                    If palletNum >= 1000 Then palletNum = 0
                End While
                palletNum = 0
            End Using

            Using rs1 As New OleDbCommand("select [Pallet_ID], [Barcode] from Pallet order by [Pallet_ID]", db.connection), rs As OleDbDataReader = rs1.ExecuteReader
                While rs.Read
                    palletNum = palletNum + 1
                    ' The expected pallet barcode is "99M", then the mailer ID, then the last
                    ' three digits of the mailing date's year, then the pallet counter padded to
                    ' the serial width. For example, counter 1 with a 6-digit width gives
                    ' "000001".
                    Dim mailDate As String = "99M" & MailerID & Strings.Right(soptions.MailingDate.ToString("yyyy"), 3) & Strings.Right("000000000" & Trim(Str(palletdispSTR)), 15 - Len(MailerID))
                    If Not FVS(rs, "Barcode") = mailDate Then
                        If Not errorBarcodesDict.ContainsKey(Lt("Invalid IMB Pallet Barcode:")) Then
                            errorBarcodesDict.Add(Lt("Invalid IMB Pallet Barcode:"), Space(1) & FVS(rs, "Barcode") & Le(" - ") & mailDate)
                        End If
                    End If
                    palletdispSTR = palletdispSTR + 1
                    palletdispSTR = palletdispSTR Mod (10 ^ (15 - Len(MailerID)))
                    If palletNum >= 1000 Then palletNum = 0
                End While
                palletNum = 0

            End Using
        Catch ex As Exception
            ' Any exception, including one from a missing table or column in these queries,
            ' replaces all collected mismatches with a single failure message.
            GenericException(ex, Le("IADDUS:2222"), Lt("Failed to generate IMB field"))
            Return Lt("Failed to generate IMB field")
        End Try

        ' An empty result means every checked barcode and serial matched.
        If errorBarcodesDict.Count = 0 Then
            Return String.Empty
        End If
        Dim errorMessage As String = String.Empty
        For Each item In errorBarcodesDict
            errorMessage = errorMessage & item.Key & item.Value & vbCrLf
        Next

        ' Trim removes both CR and LF characters at either end, so the last entry's line break is
        ' dropped.
        Return errorMessage.Trim(vbCrLf.ToCharArray)
    End Function
    ''' <summary>
    ''' Adds up the values at odd positions (1, 3, 5, ...) and multiplies the sum by 3. It then adds
    ''' the values at even positions. The digit is (10 - sum Mod 10) Mod 10, so a sum of 18 gives 2.
    ''' A sum of 20 gives 0, because the outer Mod turns 10 into 0.
    ''' </summary>
    Public Function GetIMPbCheckDigit(ByRef tracker As String) As String

        Dim sum As Integer = 0
        For i As Integer = 1 To tracker.Length Step 2

            sum = sum + GetAnyInteger(Mid(tracker, i, 1))
        Next

        sum = sum * 3

        For i As Integer = 2 To tracker.Length Step 2

            sum = sum + GetAnyInteger(Mid(tracker, i, 1))

        Next
        'Last Step 
        Return CStr((10 - (sum Mod 10)) Mod 10)

    End Function
    ''''' <summary>
    '''''  Asks whether to encode or decode all IMB values and runs the chosen conversion
    ''''' </summary>
    ''''' <remarks></remarks>
    Public Sub CheckIMBEncodingAndRun(ByRef parent As Form, ByRef db As DBOLE, _
    ByRef jobloaded As Boolean, ByRef currentCountryMode As String, _
        ByRef hasSort As Boolean, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions)
        ' Does nothing unless a US job with a sort is loaded and the piece type is letter, flat or
        ' card.
        If jobloaded = False Or currentCountryMode <> "US_DB" Or hasSort = False Then Exit Sub
        If soptions.PieceType <> "LETTER" And soptions.PieceType <> "FLAT" And soptions.PieceType <> "CARD" Then Exit Sub
        Try

            Dim checkEncode As Boolean

            Using cmdIMBEncoding As New OleDbCommand("select barcode from addlist where barcode <> '' and not barcode is null", db.connection)
                Using rs As OleDbDataReader = cmdIMBEncoding.ExecuteReader
                    ' Only the first non-empty stored barcode is sampled. A numeric one is taken
                    ' to mean every barcode is unencoded, and any other means all are encoded.
                    ' With no stored barcodes the method returns without asking.
                    If rs.Read Then
                        checkEncode = IsNumeric(FVS(rs, "barcode"))
                    Else
                        Exit Sub
                    End If
                End Using
            End Using

            Dim sql As String = _
                       "SELECT iAddressID, ListOrder, PALLET, TRAY_NUM, BundleNum, RATE_CODE, USPS_IMB_SERIAL, " & _
                            "ZIP, ZIP_4, DELIVERY_POINT, Barcode " & _
                                "FROM addlist " & _
                                    "WHERE NOT listorder IS NULL " & _
                                        "ORDER BY listorder"

            If checkEncode Then
                If MsgBox(Lt("The IMB is currently NOT encoded, encode all IMB's?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Encode IMB?")) = MsgBoxResult.Yes Then
                    ' EncodeAllIMBs has no Catch. A database error therefore reaches this method's
                    ' handler rather than the failure message.
                    If EncodeAllIMBs(parent, db, sql) Then
                        MsgBox(Lt("Processing Complete"), 0, Lt("IMB Encode"))
                    Else
                        MsgBox(Lt("Failed to complete encoding."), 0, Lt("IMB Encode"))
                    End If
                End If
            Else
                If MsgBox(Lt("The IMB is currently encoded, decode all IMB's?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Decode IMB?")) = MsgBoxResult.Yes Then
                    ' Decoding rebuilds each numeric barcode from the row's own data and OEL. It
                    ' does not read the stored bars.
                    DecodeAllIMBS(db, sql, soptions, mdo, GenerateOELDictionary(db))
                    MsgBox(Lt("Processing Complete"), 0, Lt("IMB Decode"))
                End If

            End If



        Catch ex As Exception
            ' Any exception from either conversion is reported through GenericError as fatal and
            ' ends the operation.
            GenericError(Err, "IADD:2305", modGenericError.MessageType.mtFatal, False)
        End Try
    End Sub
    Private Function EncodeAllIMBs(ByRef parent As Form, ByRef db As DBOLE, SQL As String) As Boolean
        Try

            parent.Cursor = Cursors.WaitCursor
            Dim percent As Integer
            ' AddWithKey loads the key information the command builder needs to generate an UPDATE
            ' for the filled rows.
            Using adap As New OleDbDataAdapter(SQL, db.connection) With {.MissingSchemaAction = MissingSchemaAction.AddWithKey}
                Using dt As New DataTable
                    adap.Fill(dt)

                    ' iAddressID is selected and made the table key, so each changed row maps back
                    ' to one addlist record.
                    dt.PrimaryKey = New DataColumn() {dt.Columns("iAddressID")}
                    ' Brackets quote the generated column names.
                    Using cb As New OleDbCommandBuilder(adap) With {.QuotePrefix = "[", .QuoteSuffix = "]"}
                        Dim lc As Integer = 0
                        For Each dr As DataRow In dt.Rows
                            lc = lc + 1
                            If Ceiling(lc / dt.Rows.Count) > percent Then
                                percent = Ceiling(CType(lc / dt.Rows.Count, Double))
                            End If
                            ' Blank barcodes are skipped. EncodeOneBarcode leaves anything that is
                            ' not a 31-digit number unchanged.
                            If Not String.IsNullOrWhiteSpace(FVS(dr, "barcode")) Then
                                dr.Item("Barcode") = EncodeOneBarcode(FVS(dr, "Barcode"))
                            End If
                        Next
                        ' The update command is generated after the edits. Update writes only the
                        ' rows whose Barcode changed.
                        adap.UpdateCommand = cb.GetUpdateCommand
                        adap.Update(dt)
                    End Using
                End Using
            End Using
            Return True
        Finally
            ' The wait cursor is reset whether the update succeeds or throws.
            parent.Cursor = Cursors.Default
        End Try
    End Function
    Public Function EncodeOneBarcode(barcode As String) As String
        ' Only a 31-character numeric value is encoded. It is split into a 20-character tracker
        ' and an 11-character routing code and passed to Ext.OneCodeBars. Any other value,
        ' including one already encoded, is returned unchanged.
        If Len(barcode) = 31 And IsNumeric(barcode) Then
            Dim tracker As String = Mid(barcode, 1, 20)
            Dim routing As String = Mid(barcode, 21, 11)
            Return Ext.OneCodeBars(tracker & routing)
        End If
        Return barcode
    End Function
    Private Sub DecodeAllIMBS(ByRef db As DBOLE, SQL As String, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef OELMap As Dictionary(Of String, String))
        Dim tracker As String
        Dim Router As String
        Dim MailerID As String
        ' The mailer ID comes from the party chosen by UseWhichIMB. Any value other than the two
        ' tested falls back to the permit holder.
        If soptions.UseWhichIMB = "MAILING_AGENT" Then
            MailerID = soptions.MailingAgent.USMailerID.MailerID
        ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
            MailerID = soptions.PreparedFor.USMailerID.MailerID
        Else
            MailerID = soptions.PermitHolder.USMailerID.MailerID
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim percent As Integer
        Using adap As New OleDbDataAdapter(SQL, db.connection) With {.MissingSchemaAction = MissingSchemaAction.AddWithKey}
            Using dt As New DataTable
                adap.Fill(dt)

                dt.PrimaryKey = New DataColumn() {dt.Columns("iAddressID")}
                Using cb As New OleDbCommandBuilder(adap) With {.QuotePrefix = "[", .QuoteSuffix = "]"}
                    Dim lc As Integer = 0
                    For Each dr As DataRow In dt.Rows
                        lc = lc + 1
                        If Ceiling(lc / dt.Rows.Count) > percent Then
                            percent = Ceiling(CType(lc / dt.Rows.Count, Double))
                        End If
                        ' Rows without a stored serial or barcode are left untouched. Unlike
                        ' WriteIMBField, the serial comes from each row's own USPS_IMB_SERIAL
                        ' rather than a running counter.
                        If Not String.IsNullOrWhiteSpace(FVS(dr, "USPS_IMB_SERIAL")) And Not String.IsNullOrWhiteSpace(FVS(dr, "Barcode")) Then
                            Dim metaData As String = String.Empty
                            OELMap.TryGetValue(PieceStandardID(FVI(dr, "PALLET"), FVI(dr, "TRAY_NUM"), FVI(dr, "BundleNum")), metaData)
                            tracker = GetTracker(soptions, mdo, MailerID, metaData, FVS(dr, "RATE_CODE"), FVS(dr, "USPS_IMB_SERIAL"))
                            Router = GetRouter(FVS(dr, "ZIP"), FVS(dr, "ZIP_4"), FVS(dr, "DELIVERY_POINT"))
                            ' The unencoded tracker followed by the routing code replaces the
                            ' stored barcode. The changes are written back in one Update call
                            ' after the loop.
                            dr.Item("Barcode") = tracker & Router
                        End If
                    Next
                    adap.UpdateCommand = cb.GetUpdateCommand
                    adap.Update(dt)
                End Using
            End Using
        End Using
        Cursor.Current = Cursors.Default
    End Sub
End Module
