' Builds and checks Intelligent Mail barcode strings for a presorted mailing kept in the OLE DB
' tables addlist, Tray and Pallet. GetTracker and GetRouter put together the digit string for a
' letter, flat or card from the bundle's OEL, rate code, mailer ID, serial and ZIP fields, and
' GetIMBServiceTypeIdentifier picks its service type from options overrides or a default table.
' WriteIMBField replays the serial numbering over addlist, Tray and Pallet rows in order and
' returns one text report of mismatches against the stored barcodes. CheckIMBEncodingAndRun
' samples one stored barcode and then turns all digit strings into bar form or rebuilds them from
' stored serials. Bundle OELs come from GenerateOELDictionary, keyed by PieceStandardID, and must
' be loaded before trackers are built.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports VBC = Microsoft.VisualBasic.CompilerServices
Imports System.Data.OleDb
Imports System.Collections.Generic

''' <summary>
''' Because of Option Compare Text, every = and Select Case string test in this module ignores case,
''' so PieceType "Flat" matches "FLAT". String.Contains, EndsWith and Dictionary lookups still
''' compare case-sensitively.
''' </summary>
Module modIMB
    Public Const IMBSERIALSITE = "IMBserial_get.jsp"

    ''' <summary>
    ''' Returns barcode identifier, then service type, then MailerID, then serial, in that order.
    ''' The serial is fitted to exactly 15 minus the MailerID length characters.
    ''' </summary>
    Public Function GetTracker(ByRef sOptions As USSortOptions, ByRef mdo As EFileOptions, MailerID As String, OEL As String, RateCode As String, serial As String) As String
        ' Pads the serial on the left with zeros and then keeps only its rightmost digits. With a
        ' 6-digit MailerID and serial "123", "000000000123" becomes "000000123". A longer serial
        ' loses its leading digits.
        GetTracker = New String("0"c, 15 - VB.Len(MailerID)) + serial
        GetTracker = VB.Mid(GetTracker, 1 + VB.Len(GetTracker) - (15 - VB.Len(MailerID)))

        ' A missing dictionary key leaves OEL as Nothing. Turning it into an empty string keeps
        ' the Contains calls in GetIMBBarcodeIdentifier from failing and sends the blank case to
        ' the "00" branch.
        If (OEL Is Nothing) Then OEL = String.Empty

        Return (GetIMBBarcodeIdentifier(sOptions, OEL, RateCode) & GetIMBServiceTypeIdentifier(sOptions, mdo, RateCode)) & MailerID & GetTracker
    End Function
    ''' <summary>
    ''' Builds an 11-digit router: 5 ZIP digits, 4 ZIP+4 digits and 2 delivery-point digits. Blank
    ''' ZIP+4 or delivery point become zeros, so "1234", "", "7" gives "01234000007". CInt throws on
    ''' a blank or non-numeric ZIP.
    ''' </summary>
    Public Function GetRouter(zip As String, zip4 As String, dp As String) As String
        Dim zipcode As String = VB.Mid(zip + "00000", 1, 5)
        If (zip4 = "") Then zip4 = "0"
        If (dp = "") Then dp = "0"
        Return CInt(zip).ToString("00000") + CInt(zip4).ToString("0000") + CInt(dp).ToString("00")
    End Function
    ''' <summary>
    ''' Only flats get a non-zero identifier. The firm or carrier-route test runs first for any rate
    ''' code. The depth tests apply only to rate codes ending in "B", and anything else returns
    ''' "00".
    ''' </summary>
    Public Function GetIMBBarcodeIdentifier(ByRef soptions As USSortOptions, OEL As String, RateCode As String) As String
        If soptions.PieceType = "FLAT" Then
            If OEL.Contains("FIRM") OrElse OEL.Contains("CAR-RT") OrElse OEL.Contains("CR") Then
                Return Le("10")
            ElseIf RateCode.EndsWith("B") Then
                If OEL.Contains("5-DIGIT") Then
                    Return Le("20")
                ElseIf OEL.Contains("3-DIGIT") Then
                    Return Le("30")
                ElseIf (OEL.Contains("MIXED ADC") OrElse OEL.Contains("MIXED AADC")) Then
                    Return Le("50")
                ElseIf OEL.Contains("ADC") OrElse OEL.Contains("AADC") Then
                    Return Le("40")
                ElseIf String.IsNullOrWhiteSpace(OEL) Then
                    Return Le("00")
                Else
                    ' An unrecognised OEL on a "B" rate code warns the user and then falls through
                    ' to "00", so processing continues with that identifier.
                    MsgBox(Lt("Unknown OEL (invalid barcode created):") & Space(1) & OEL, MsgBoxStyle.OkOnly, "iAddress™")
                End If
            End If
        End If
        Return Le("00")
    End Function
    ''' <summary>
    ''' The level is "F" or "O" when the options mark full service, and "B" otherwise. "F" uses
    ''' ServiceTypeCodeF when it is set, "B" and "O" share ServiceTypeCodeB, and a blank override
    ''' falls back to the default table. For example, FirstClass with full service and no
    ''' ServiceTypeCodeF gives "260".
    ''' </summary>
    Public Function GetIMBServiceTypeIdentifier(ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, RateCode As String) As String
        Dim forceServiceLevel = ""
        If mdo.SEG_FullService = "F" Then
            'Should we keep the service level forced to F?
            If soptions.MailClass = MailClasses.FirstClass Then
                forceServiceLevel = "F"
            ElseIf soptions.MailClass = MailClasses.StandardMail Then
                ' The "Letter" and "Flat" literals here match upper-case PieceType values as well,
                ' because = ignores case in this module.
                If soptions.PieceType = "Letter" Then
                    If RateCode = "5B" OrElse RateCode = "AB" OrElse RateCode = "MB" Then
                        'Mixed Skip Letter
                        forceServiceLevel = "F"
                    ElseIf RateCode = "WS" OrElse RateCode = "HDP" OrElse RateCode = "HD" OrElse RateCode = "CR" Then
                        'Machinable Letter
                        forceServiceLevel = "F"
                    End If
                ElseIf soptions.PieceType = "Flat" Then
                    If RateCode = "5B" OrElse RateCode = "3B" OrElse RateCode = "AB" OrElse RateCode = "MB" Then
                        'Mixed Skip Flat Letter
                        forceServiceLevel = "F"
                    ElseIf RateCode = "HDP" OrElse RateCode = "HD" OrElse
                            RateCode = "CR" OrElse RateCode = "PRESORT" Then
                        'Machinable Flat
                        forceServiceLevel = "F"
                    End If
                End If
            ElseIf soptions.MailClass = MailClasses.StandardFlat Then
                If RateCode = "5B" OrElse RateCode = "3B" OrElse RateCode = "AB" OrElse RateCode = "MB" OrElse
                        RateCode = "WS" OrElse RateCode = "HDP" OrElse RateCode = "HD" OrElse RateCode = "CR" Then
                    forceServiceLevel = "F"
                End If
            ElseIf soptions.MailClass = MailClasses.FirstClassFlat Then
                If soptions.PieceType = "Letter" OrElse soptions.PieceType = "Flat" Then
                    If RateCode = "5B" OrElse RateCode = "3B" OrElse RateCode = "AB" OrElse RateCode = "MB" OrElse
                            RateCode = "WS" OrElse RateCode = "HDP" OrElse RateCode = "HD" OrElse RateCode = "CR" Then
                        forceServiceLevel = "F"
                    End If
                End If
            End If
            ' A full-service job whose class and rate code matched none of the lists is treated as
            ' "O", a mixed service level, not "B".
            If String.IsNullOrEmpty(forceServiceLevel) Then
                forceServiceLevel = "O"
            End If
        Else
            forceServiceLevel = "B"
        End If
        ' Only F, B, P or O may reach the lookup below; any other value is reset to basic.
        If Not "|F|B|P|O|".Contains("|" & forceServiceLevel & "|") Then forceServiceLevel = "B"
        If forceServiceLevel = "F" AndAlso Not String.IsNullOrWhiteSpace(soptions.ServiceTypeCodeF) Then
            Return soptions.ServiceTypeCodeF
        ElseIf (forceServiceLevel = "B" OrElse forceServiceLevel = "O") AndAlso Not String.IsNullOrWhiteSpace(soptions.ServiceTypeCodeB) Then
            Return soptions.ServiceTypeCodeB
        Else
            Return GetDefaultIMBServiceTypeIdentifier(soptions, forceServiceLevel)
        End If
    End Function
    ''' <summary>
    ''' Starts from "000", which is returned for any class, piece type or level the branches do not
    ''' match. Parcels take their code from the mail class alone and ignore serviceLevel. For other
    ''' pieces "B", "O" and an empty level share one code per class, while "P" yields an empty
    ''' string.
    ''' </summary>
    Function GetDefaultIMBServiceTypeIdentifier(ByRef soptions As USSortOptions, serviceLevel As String) As String
        Dim result = "000"
        If soptions.PieceType = "PARCEL" Then
            '{Parcels}
            If soptions.MailClass = MailClasses.FirstClass Then
                result = "001"
            ElseIf soptions.MailClass = MailClasses.StandardMail Then
                If soptions.ContentMarketing Then
                    result = "703" 'SERVICE LEVEL INDICATOR Parcel Select Lightweight' or '703' in non content '702
                Else
                    result = "702"
                End If
            ElseIf soptions.MailClass = MailClasses.StandardFlat Then
                result = "419" 'PARCEL_RETURN_SERVICE
            ElseIf soptions.MailClass = MailClasses.FirstClassParcel Then
                result = "521" 'FIRST CLASS PKG INTNL SERV Global Expedited
            ElseIf soptions.MailClass = MailClasses.PriorityMail Then
                result = "582" 'PRIORITY MAIL INT'L FLAT RATE PREPAID ENV
            End If
        Else
            If soptions.MailClass = MailClasses.FirstClass Then
                Select Case serviceLevel
                    Case "B", "" : result = "300" 'FIRST-CLASS
                    Case "F" : result = "260" 'First-Class Mail® Machinable
                    Case "O" : result = "300" 'FIRST-CLASS In the event of a mixed service level job ImpbTrackingCode.ServiceTypeCodes.FirstClass (OptionalEndorsement)
                    Case "P" : result = "" 'Periodicals
                End Select
            ElseIf soptions.MailClass = MailClasses.FirstClassFlat Then
                Select Case serviceLevel
                    Case "B", "" : result = "704" 'FIRST-CLASS FLAT
                    Case "F" : result = "264" 'First-Class Machinable Flat Sized Piece
                    Case "O" : result = "704" 'FIRST-CLASS FLAT In the event of a mixed service level job ImpbTrackingCode.ServiceTypeCodes.FirstClassFlat (OptionalEndorsement)
                    Case "P" : result = "" 'Periodicals
                End Select
            ElseIf soptions.MailClass = MailClasses.StandardMail Then
                Select Case serviceLevel
                    Case "B", "" : result = "301"  'SERVICE LEVEL INDICATOR Marketing
                    Case "F" : result = "261" 'First-Class Mail Machinable Component
                    Case "O" : result = "301" 'SERVICE LEVEL INDICATOR Marketing In the event of a mixed service level job ImpbTrackingCode.ServiceTypeCodes.RegularMarketing (OptionalEndorsement)
                    Case "P" : result = "" 'Periodicals
                End Select
            ElseIf soptions.MailClass = MailClasses.StandardFlat Then
                Select Case serviceLevel
                    Case "B", ""
                        result = "401" 'SERVICE LEVEL INDICATOR Marketing - Machinable flat prebarcoded
                    Case "F"
                        result = "265"
                    Case "O"
                        result = "401" 'MARKETING PARCEL BASIC FLAT Marketing - Machinable flat prebarcoded In the event of a mixed service level job ImpbTrackingCode.ServiceTypeCodes.MarketingParcelBasicFlat (OptionalEndorsement)
                    Case "P" : result = "" 'Periodicals
                End Select
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Uses the signature wording when signature confirmation is set or insurance is above 500;
    ''' exactly 500 gets the plain wording. Either way the eVS suffix is added only when a shipping
    ''' services file is produced.
    ''' </summary>
    Public Function GetIMBServiceTypeBanner(ByRef soptions As USSortOptions) As String
        If (soptions.EsSignatureConfirmation Or soptions.EsInsurance > 500.0#) Then
            Return "USPS SIGNATURE TRACKING #" + If(soptions.DoShippingServicesFile, Le(" eVS"), String.Empty)
        End If
        Return "USPS TRACKING #" + If(soptions.DoShippingServicesFile, Le(" eVS"), String.Empty)
    End Function
    ''' <summary>
    ''' Unlike GetRouter, pads a part only when it is shorter than its width and not empty. Empty
    ''' parts add nothing and longer parts pass through unchanged, so "123", "", "7" gives
    ''' "0012307". Padding a non-numeric short part makes CInt throw.
    ''' </summary>
    Public Function GetIMBRoutingNumber(ByRef zipcode As String, ByRef zip_4Code As String, ByRef deliveryPoint As String) As String
        Dim routingCode = ""

        If Len(zipcode) < 5 And Len(zipcode) > 0 Then
            routingCode = routingCode & CInt(zipcode).ToString("00000")
        Else
            routingCode = routingCode & zipcode
        End If
        If Len(zip_4Code) < 4 And Len(zip_4Code) > 0 Then
            routingCode = routingCode & CInt(zip_4Code).ToString("0000")
        Else
            routingCode = routingCode & zip_4Code
        End If
        If Len(deliveryPoint) < 2 And Len(deliveryPoint) > 0 Then
            routingCode = routingCode & CInt(deliveryPoint).ToString("00")
        Else
            routingCode = routingCode & deliveryPoint
        End If
        GetIMBRoutingNumber = routingCode
    End Function
    ''' <summary>
    ''' Maps each pallet/tray/bundle key to its OEL, skipping rows with a null or empty OEL. GROUP
    ''' BY collapses duplicate rows, but a bundle carrying two different OEL values makes
    ''' Dictionary.Add throw ArgumentException, which callers catch.
    ''' </summary>
    Function GenerateOELDictionary(ByRef db As DBOLE) As Dictionary(Of String, String)
        Dim oelMapper As New Dictionary(Of String, String)
        Using query As New OleDbCommand("SELECT PALLET, TRAY_NUM, BundleNum, OEL FROM addlist WHERE NOT OEL IS NULL AND OEL<>'' GROUP BY PALLET, TRAY_NUM, BundleNum, OEL", db.connection), rst = query.ExecuteReader()
            Do While rst.Read()
                oelMapper.Add(PieceStandardID(FVI(rst, "PALLET"), FVI(rst, "TRAY_NUM"), FVI(rst, "BundleNum")), FVS(rst, "OEL"))
            Loop
        End Using
        Return oelMapper
    End Function
    ''' <summary>
    ''' Joins the three numbers as four-digit fields, so 1, 23, 456 gives "000100230456". A value of
    ''' 10000 or more widens its field, so keys line up only while each part stays below 10000.
    ''' </summary>
    Function PieceStandardID(Pallet As Integer, Tray As Integer, Bundle As Integer) As String
        Return (Pallet.ToString("D4") & Tray.ToString("D4") & Bundle.ToString("D4"))
    End Function
    ''' <summary>
    ''' Despite writing nothing, this recomputes every expected piece, tray and pallet barcode and
    ''' compares it with the stored value. It returns an empty string when all match, a single
    ''' message on setup or processing failure, or one line per kind of mismatch. Each kind of
    ''' mismatch is recorded only on its first occurrence, so later rows never overwrite the detail.
    ''' </summary>
    Public Function WriteIMBField(ByRef db As DBOLE, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, MailerID As String, imbEncode As Boolean) As String
        Dim imbTracker As String
        Dim imbRouter As String
        Dim seqNum As Integer
        Dim palletSeqNum As Integer
        Dim bcBars As String
        ' A SerialStart of -1 turns off serial numbering for pieces: trackers get an empty serial
        ' and no serial comparison is made.
        Dim purSerialCode = soptions.SerialStart
        Dim oelMapper As Dictionary(Of String, String)
        Dim purBinSeqNum = 0
        ' Keyed by the localized mismatch label; the value holds the actual and expected detail
        ' appended after the label in the final report.
        Dim imbFailMap As New Dictionary(Of String, String)
        Try

            ' Without a Barcode column the piece query below would fail, so the check stops with a
            ' readable message instead.
            If Not db.DoesFieldExist("addlist", "Barcode") Then Return Lt("Barcode column does not exist.")
            oelMapper = GenerateOELDictionary(db)

            Using query As New OleDbCommand("SELECT [iAddressID], [ListOrder], [PALLET], [TRAY_NUM], [BundleNum], [RATE_CODE], [USPS_IMB_SERIAL], [ZIP], [ZIP_4], [DELIVERY_POINT], [Barcode] FROM [addlist] WHERE Not [listorder] Is NULL ORDER BY [listorder]", db.connection), rst = query.ExecuteReader()
                ' An empty MailerID is allowed only for Pave sorts, which fall back to a fixed
                ' nine-digit value; any other sort stops here before any row is read.
                If String.IsNullOrWhiteSpace(MailerID) Then
                    If soptions.IsPaveSort Then
                        MailerID = "123456789"
                    Else
                        Return Lt("Mailer ID does not exist.")
                    End If
                End If
                ' Tray and pallet counters start from the absolute start serial, so a start of -1
                ' begins them at 1 while piece numbering stays off.
                seqNum = Math.Abs(purSerialCode)
                palletSeqNum = Math.Abs(purSerialCode)
                If soptions.PieceType = "LETTER" Or soptions.PieceType = "FLAT" Or soptions.PieceType = "CARD" Then '{Letters, Flats, Cards}
                    ' Rows arrive in listorder, which must match the order serials were assigned,
                    ' because the expected serial is the running counter, not the stored value.
                    Do While rst.Read()
                        purBinSeqNum += 1
                        Dim listOrder = FVS(rst, "ListOrder")
                        Dim rateCode = FVS(rst, "RATE_CODE")
                        Dim pallet = FVI(rst, "PALLET")
                        Dim tray = FVI(rst, "TRAY_NUM")
                        Dim bundle = FVI(rst, "BundleNum")
                        Dim imbSerial = FVI(rst, "USPS_IMB_SERIAL")
                        ' Abs and ToString guarantee GetRouter gets numeric text, so a missing
                        ' value becomes "0" rather than an empty string that CInt would reject.
                        Dim zip = Math.Abs(FVI(rst, "ZIP")).ToString()
                        Dim zip4 = Math.Abs(FVI(rst, "ZIP_4")).ToString()
                        Dim deliveryPoint = Math.Abs(FVI(rst, "DELIVERY_POINT")).ToString()
                        bcBars = FVS(rst, "Barcode")
                        If (Not String.IsNullOrWhiteSpace(listOrder)) Then
                            Dim oel = String.Empty
                            ' TryGetValue overwrites oel with Nothing when the bundle has no OEL;
                            ' GetTracker turns that back into an empty string.
                            oelMapper.TryGetValue(PieceStandardID(pallet, tray, bundle), oel)
                            imbTracker = GetTracker(soptions, mdo, MailerID, oel, rateCode, If(purSerialCode = -1, "", CStr(purSerialCode)))
                            imbRouter = GetRouter(zip, zip4, deliveryPoint)

                            ' With imbEncode off, the stored barcode must equal the raw digit
                            ' string; with it on, it must equal the bar form from Ext.OneCodeBars.
                            If Not imbEncode Then 'DECODE CHECK PROCEDURE
                                If bcBars <> imbTracker & imbRouter Then
                                    If Not imbFailMap.ContainsKey(Lt("Invalid IMB unencoded barcode match:")) Then
                                        imbFailMap.Add(Lt("Invalid IMB unencoded barcode match:"), Space(1) & Lt("Actual=") & Space(1) & bcBars & Le(" - ") & Lt("Expected=") & imbTracker & imbRouter)
                                    End If
                                End If
                            Else
                                Dim encodeBars = Ext.OneCodeBars(imbTracker & imbRouter)
                                If Not String.IsNullOrWhiteSpace(encodeBars) Then
                                    If bcBars <> encodeBars Then
                                        If Not imbFailMap.ContainsKey(Lt("Invalid IMB encoded barcode match:")) Then
                                            imbFailMap.Add(Lt("Invalid IMB encoded barcode match:"), Space(1) & Lt("Actual=") & Space(1) & bcBars & Le(" - ") & Lt("Expected=") & encodeBars)
                                        End If
                                    End If
                                Else
                                    ' When no bar form is produced, Pave sorts expect a stored
                                    ' "0". Any other sort shows the tracker and router and stops
                                    ' the whole check at once.
                                    If soptions.IsPaveSort Then
                                        If bcBars <> "0" Then
                                            If Not imbFailMap.ContainsKey(Lt("Invalid IMB zero barcode match")) Then
                                                imbFailMap.Add(Lt("Invalid IMB zero barcode match"), String.Empty)
                                            End If
                                        End If
                                    Else
                                        MsgBox("Failed to create IMB" & Environment.NewLine & "Tracker:" & Space(1) & imbTracker & Environment.NewLine & "Router:" & Space(1) & imbRouter, MsgBoxStyle.OkOnly, "iAddress™")
                                        Return Lt("Failed to create I.M.B.")
                                    End If
                                End If
                            End If
                        End If
                        ' The stored USPS_IMB_SERIAL must equal the running counter. The counter
                        ' then wraps at ten to the power of the serial width; with a 9-digit
                        ' MailerID it goes from 999999 back to 0.
                        If purSerialCode <> -1 Then
                            If imbSerial <> purSerialCode Then
                                If Not imbFailMap.ContainsKey(Lt("Invalid IMB serial match:")) Then
                                    imbFailMap.Add(Lt("Invalid IMB serial match:"), Space(1) & CStr(imbSerial) & Le(" - ") & CStr(purSerialCode))
                                End If
                            End If
                            purSerialCode += 1
                            purSerialCode = CInt(purSerialCode Mod Math.Pow(10, 15 - VB.Len(MailerID)))
                        End If
                        ' purBinSeqNum only cycles from 1 to 1000 and back to 0; nothing else in
                        ' this method reads it.
                        If purBinSeqNum >= 1000 Then
                            purBinSeqNum = 0
                        End If
                    Loop
                ElseIf soptions.PieceType = "PARCEL" Or soptions.PieceType = "IRREGULARPARCEL" Then
                    Do While rst.Read()
                        Dim servicelevel = FVS(rst, "RATE_CODE")
                        purBinSeqNum += 1
                        imbRouter = String.Empty
                        imbTracker = String.Empty
                        If (Not String.IsNullOrWhiteSpace(FVS(rst, "ListOrder"))) Then
                            ' Builds a parcel tracking number: "92" for a 9-digit MailerID, "93"
                            ' for a 6-digit one, and no prefix for other lengths. Then come the
                            ' service type, MailerID, a period digit and the serial, with a check
                            ' digit appended last.
                            If Len(MailerID) = 9 Then
                                imbTracker = imbTracker & "92"
                            ElseIf Len(MailerID) = 6 Then
                                imbTracker = imbTracker & "93"
                            End If
                            imbTracker = imbTracker & GetIMBServiceTypeIdentifier(soptions, mdo, servicelevel)

                            imbTracker = imbTracker & MailerID
                            If Not purSerialCode = -1 Then
                                ' The period digit is the floor of (days since January 1 plus one)
                                ' divided by 45, so day offset 44 gives 45/45 = 1. For Pave sorts
                                ' both dates are January 1, so the digit is always 0 whatever the
                                ' run date.
                                Dim yearStart = CDate(VB.Year(VB.Now) & "-01-01")
                                If soptions.IsPaveSort Then
                                    imbTracker = imbTracker & Floor((VB.DateDiff(DateInterval.Day, yearStart, yearStart) + 1) / 45) & VB.Right("000000000" & purSerialCode, 15 - VB.Len(MailerID))
                                Else
                                    imbTracker = imbTracker & Floor((VB.DateDiff(DateInterval.Day, yearStart, VB.Now) + 1) / 45) & VB.Right("000000000" & purSerialCode, 15 - VB.Len(MailerID))
                                End If
                                If FVI(rst, "USPS_IMB_SERIAL") <> purSerialCode Then
                                    If Not imbFailMap.ContainsKey(Lt("Invalid package IMB serial number")) Then
                                        imbFailMap.Add(Lt("Invalid package IMB serial number"), String.Empty)
                                    End If
                                End If
                                purSerialCode += 1
                                purSerialCode = CInt(purSerialCode Mod Math.Pow(10, 15 - VB.Len(MailerID)))
                            End If
                            ' The check digit is computed over everything built so far, including
                            ' the prefix, so it must be appended last.
                            imbTracker = imbTracker & GetIMPbCheckDigit(imbTracker)
                            bcBars = imbTracker
                            If bcBars = "" Then
                                Return Lt("Package Barcode Failure")
                            End If
                            If FVS(rst, "Barcode") <> bcBars Then
                                If Not imbFailMap.ContainsKey(Lt("Invalid package IMB barcode:")) Then
                                    imbFailMap.Add(Lt("Invalid package IMB barcode:"), Space(1) & Lt("Actual:") & Space(1) & FVS(rst, "Barcode") & Le(" - ") & Lt("Expected:") & Space(1) & bcBars)
                                End If
                            End If
                        End If
                        If purBinSeqNum >= 1000 Then
                            purBinSeqNum = 0
                        End If
                    Loop
                End If
                ' Tray barcodes reuse seqNum, which was not advanced by the piece loops, so trays
                ' number from the absolute start serial.
                purBinSeqNum = 0
            End Using
            'Verify the Trays
            Using query As New OleDbCommand("select [id], [Barcode], [PKG_DEST], [Cin_Code], [Tray_process_code] from [Tray] order by [pallet_id], right([barcode],6)", db.connection), rstTray = query.ExecuteReader()
                Do While rstTray.Read()
                    purBinSeqNum += 1
                    ' Built from five destination characters (a short PKG_DEST is padded with
                    ' "00"), the Cin_Code, the last process-code character, the MailerID and the
                    ' serial. The serial is padded to 15 minus the MailerID length and its last
                    ' digit is dropped. The barcode ends with "1" for a 6-digit MailerID and "8"
                    ' otherwise. With a 9-digit MailerID and seqNum 12, "000012" is cut to "00001"
                    ' and followed by "8".
                    Dim Tbarcode = VB.Left(FVS(rstTray, "PKG_DEST") & "00", 5) & FVS(rstTray, "Cin_Code") & VB.Right(FVS(rstTray, "Tray_process_code"), 1) & MailerID & VB.Left(VB.Right("000000000" & VB.Trim(Str(seqNum)), 15 - VB.Len(MailerID)), 14 - VB.Len(MailerID)) & If(MailerID.Trim().Length = 6, "1", "8")

                    If FVS(rstTray, "Barcode") <> Tbarcode Then
                        If Not imbFailMap.ContainsKey(Lt("IMB Tray barcode invalid:")) Then
                            imbFailMap.Add(Lt("IMB Tray barcode invalid:"), Space(1) & FVS(rstTray, "Barcode") & Le(" - ") & Tbarcode)
                        End If
                    End If
                    ' Stepping by 10 while the last digit is dropped above makes the kept part
                    ' rise by one per tray, ordered by pallet and the last six barcode characters.
                    seqNum += 10
                    seqNum = CInt(seqNum Mod Math.Pow(10, 15 - VB.Len(MailerID)))
                    If purBinSeqNum >= 1000 Then
                        purBinSeqNum = 0
                    End If
                Loop
                purBinSeqNum = 0
            End Using
            'Verify the pallets
            Using query As New OleDbCommand("select [Pallet_ID], [Barcode] from Pallet order by [Pallet_ID]", db.connection), rstPallet = query.ExecuteReader()
                Do While rstPallet.Read()
                    purBinSeqNum += 1
                    ' Expected pallet barcode is "99M", the MailerID, the last three digits of the
                    ' MailingDate year and palletSeqNum padded to the serial width. It rises by
                    ' one per pallet in Pallet_ID order and wraps like the piece serial.
                    Dim Pbarcode = "99M" & MailerID & VB.Right(soptions.MailingDate.ToString("yyyy"), 3) & VB.Right("000000000" & VB.Trim(Str(palletSeqNum)), 15 - VB.Len(MailerID))
                    If FVS(rstPallet, "Barcode") <> Pbarcode Then
                        If Not imbFailMap.ContainsKey(Lt("Invalid IMB Pallet Barcode:")) Then
                            imbFailMap.Add(Lt("Invalid IMB Pallet Barcode:"), Space(1) & FVS(rstPallet, "Barcode") & Le(" - ") & Pbarcode)
                        End If
                    End If
                    palletSeqNum += 1
                    palletSeqNum = CInt(palletSeqNum Mod Math.Pow(10, 15 - VB.Len(MailerID)))
                    If purBinSeqNum >= 1000 Then
                        purBinSeqNum = 0
                    End If
                Loop
                purBinSeqNum = 0
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADDUS:2222"), Lt("Failed to generate IMB field"))
            Return Lt("Failed to generate IMB field")
        End Try

        ' The report lists one key followed by its detail per line; the final Trim removes the
        ' trailing CR and LF.
        If imbFailMap.Count = 0 Then Return String.Empty
        Dim strErrMsg = ""
        For Each fm In imbFailMap
            strErrMsg = strErrMsg & fm.Key & fm.Value & vbCrLf
        Next

        Return strErrMsg.Trim(vbCrLf.ToCharArray)
    End Function

    ''' <summary>
    ''' Mod-10 check: values at odd positions from the left are summed and tripled, then values at
    ''' even positions are added. For four characters giving values 1, 2, 3, 4: (1+3)*3 + 2+4 = 18,
    ''' and (10 - 8) Mod 10 = 2. The outer Mod turns a result of 10 into 0.
    ''' </summary>
    Public Function GetIMPbCheckDigit(ByRef tracker As String) As String
        Dim i As Integer
        Dim j As Integer
        Dim CheckDigit As Integer

        j = 0
        For i = 1 To tracker.Length Step 2
            j += GetAnyInteger(VB.Mid(tracker, i, 1))
        Next

        j = j * 3
        For i = 2 To tracker.Length Step 2
            j += GetAnyInteger(VB.Mid(tracker, i, 1))
        Next

        CheckDigit = (10 - (j Mod 10)) Mod 10
        Return CStr(CheckDigit)
    End Function

    Public Sub CheckIMBEncodingAndRun(ByRef parent As System.Windows.Forms.Form, ByRef db As DBOLE, ByRef jobloaded As Boolean, ByRef currentCountryMode As String, ByRef hasSort As Boolean, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions)
        ' Runs only with a loaded job in US_DB mode that has been sorted.
        If Not jobloaded Or currentCountryMode <> "US_DB" Or Not hasSort Then Exit Sub

        'Only Letters, Flats or card can use the IMB!
        If soptions.PieceType <> "LETTER" And soptions.PieceType <> "FLAT" And soptions.PieceType <> "CARD" Then Exit Sub
        Try
            Dim isEncoded As Boolean
            'Check if the current records are encoded or not
            Using q As New OleDbCommand("select barcode from addlist where barcode <> '' and not barcode is null", db.connection), rst = q.ExecuteReader()

                ' A table with no stored barcodes leaves nothing to convert, so the prompt is
                ' skipped.
                If Not rst.Read() Then
                    Exit Sub
                End If
                ' Only the first non-empty barcode the reader returns is tested. An all-digit
                ' value is taken to mean the table holds raw digit strings, which leads to the
                ' encode prompt.
                isEncoded = IsNumeric(FVS(rst, "barcode"))
            End Using

            Dim listquery = "SELECT iAddressID, ListOrder, PALLET, TRAY_NUM, BundleNum, RATE_CODE, USPS_IMB_SERIAL, ZIP, ZIP_4, DELIVERY_POINT, Barcode FROM addlist WHERE NOT listorder IS NULL ORDER BY listorder"
            If isEncoded Then
                Dim yesResponse = MsgBox(Lt("The IMB is currently NOT encoded, encode all IMB's?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Lt("Encode IMB?"))
                If yesResponse = MsgBoxResult.Yes Then
                    ' EncodeAllIMBs has no Catch, so its exceptions reach the handler below after
                    ' its Finally has restored the cursor.
                    If EncodeAllIMBs(parent, db, listquery) Then
                        MsgBox(Lt("Processing Complete"), MsgBoxStyle.OkOnly, Lt("IMB Encode"))
                    Else
                        MsgBox(Lt("Failed to complete encoding."), MsgBoxStyle.OkOnly, Lt("IMB Encode"))
                    End If
                End If
            Else
                Dim yesResponse = MsgBox(Lt("The IMB is currently encoded, decode all IMB's?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Lt("Decode IMB?"))
                If yesResponse = MsgBoxResult.Yes Then
                    ' The OEL map is rebuilt here because decoding recomputes each tracker, and
                    ' its barcode identifier depends on the bundle's OEL.
                    DecodeAllIMBS(db, listquery, soptions, mdo, GenerateOELDictionary(db))
                    MsgBox(Lt("Processing Complete"), MsgBoxStyle.OkOnly, Lt("IMB Decode"))
                End If
            End If

        Catch ex As Exception
            GenericError(Err, "IADD:2305")
        End Try

    End Sub

    Private Function EncodeAllIMBs(ByRef parent As Form, ByRef db As DBOLE, SQL As String) As Boolean
        Try
            parent.Cursor = Cursors.WaitCursor
            ' AddWithKey loads key information and the PrimaryKey on iAddressID lets
            ' OleDbCommandBuilder generate the UPDATE. Rows are changed in memory and written back
            ' by the single Update call after the loop.
            Using oleDataAdapter As New OleDbDataAdapter(SQL, db.connection) With {.MissingSchemaAction = MissingSchemaAction.AddWithKey}
                Using dTable As New DataTable()
                    oleDataAdapter.Fill(dTable)
                    dTable.PrimaryKey = New DataColumn() {dTable.Columns("iAddressID")}
                    Using oleCmdBuilder As New OleDbCommandBuilder(oleDataAdapter) With {.QuotePrefix = "[", .QuoteSuffix = "]"}
                        Dim i = 0, totalPercent As Integer
                        For Each dRow As DataRow In dTable.Rows
                            i += 1
                            If Ceiling(i / dTable.Rows.Count) > totalPercent Then totalPercent = Ceiling(i / dTable.Rows.Count)
                            ' Blank barcodes are left untouched; other values go through
                            ' EncodeOneBarcode, which leaves anything not in raw form unchanged.
                            If Not (String.IsNullOrWhiteSpace(FVS(dRow, "barcode"))) Then
                                dRow("Barcode") = EncodeOneBarcode(FVS(dRow, "Barcode"))
                            End If
                        Next
                        oleDataAdapter.UpdateCommand = oleCmdBuilder.GetUpdateCommand
                        oleDataAdapter.Update(dTable)
                    End Using
                End Using
            End Using

            Return True
        Finally
            parent.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Only a 31-character all-digit value is converted. The 20-character and 11-character parts
    ''' are rejoined in the same order, so Ext.OneCodeBars receives the whole string; the 11 digits
    ''' match the router GetRouter builds. Any other value is returned as is.
    ''' </summary>
    Public Function EncodeOneBarcode(barcode As String) As String
        If Len(barcode) = 31 And IsNumeric(barcode) Then
            Dim ZipZip4dp = Mid(barcode, 1, 20)
            Dim BCbars = Mid(barcode, 21, 11)

            Return Ext.OneCodeBars(ZipZip4dp & BCbars)
        Else
            Return barcode
        End If
    End Function

    ''' <summary>
    ''' Rebuilds each raw digit barcode from the row's stored USPS_IMB_SERIAL, OEL, rate code and
    ''' ZIP fields, overwriting Barcode. The MailerID comes from the mailing agent, the prepared-for
    ''' party or, by default, the permit holder.
    ''' </summary>
    Private Sub DecodeAllIMBS(ByRef db As DBOLE, SQL As String, ByRef soptions As USSortOptions, ByRef mdo As EFileOptions, ByRef OELMap As Dictionary(Of String, String))
        Dim imbTracker, imbRouter, MailID As String
        If soptions.UseWhichIMB = "MAILING_AGENT" Then
            MailID = soptions.MailingAgent.USMailerID.MailerID
        ElseIf soptions.UseWhichIMB = "PERPARED_FOR" Then
            MailID = soptions.PreparedFor.USMailerID.MailerID
        Else
            MailID = soptions.PermitHolder.USMailerID.MailerID
        End If
        Cursor.Current = Cursors.WaitCursor
        Using oleDataAdapter As New OleDbDataAdapter(SQL, db.connection) With {.MissingSchemaAction = MissingSchemaAction.AddWithKey}
            Using dTable As New DataTable()
                oleDataAdapter.Fill(dTable)
                dTable.PrimaryKey = New DataColumn() {dTable.Columns("iAddressID")}
                Using oleCmdBuilder As New OleDbCommandBuilder(oleDataAdapter) With {.QuotePrefix = "[", .QuoteSuffix = "]"}
                    Dim i = 0, totalPercent As Integer
                    For Each dRow As DataRow In dTable.Rows
                        i += 1
                        If Ceiling(i / dTable.Rows.Count) > totalPercent Then totalPercent = Ceiling(i / dTable.Rows.Count)
                        ' Rows without a stored serial or barcode are skipped, so they keep
                        ' whatever value they had.
                        If Not String.IsNullOrWhiteSpace(FVS(dRow, "USPS_IMB_SERIAL")) And Not String.IsNullOrWhiteSpace(FVS(dRow, "Barcode")) Then
                            Dim OEL = String.Empty
                            OELMap.TryGetValue(PieceStandardID(FVI(dRow, "PALLET"), FVI(dRow, "TRAY_NUM"), FVI(dRow, "BundleNum")), OEL)
                            imbTracker = GetTracker(soptions, mdo, MailID, OEL, FVS(dRow, "RATE_CODE"), FVS(dRow, "USPS_IMB_SERIAL"))
                            imbRouter = GetRouter(FVS(dRow, "ZIP"), FVS(dRow, "ZIP_4"), FVS(dRow, "DELIVERY_POINT"))
                            dRow("Barcode") = imbTracker & imbRouter
                        End If
                    Next
                    ' The update command is generated from the keyed SELECT, and Update writes
                    ' back the changed rows.
                    oleDataAdapter.UpdateCommand = oleCmdBuilder.GetUpdateCommand
                    oleDataAdapter.Update(dTable)
                End Using
            End Using
        End Using
        Cursor.Current = Cursors.Default
    End Sub

End Module
