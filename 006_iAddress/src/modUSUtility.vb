' Helpers for US mail handling: they fill combo boxes from customer and periodical data, convert
' tray, mail-class, entry and state codes, format numbers and weights, and look up postal zones,
' bundle sizes, facility ZIPs and city/state names. Most database helpers open their own read-only
' DBOLE connection to an Access file (settings, pave.mdb or CityState.mdb), while the report
' helpers use a connection the caller passes in. The zone functions read the US zone matrix file
' directly with the VB file-number API. Option Compare Text makes every string =, InStr and Select
' Case in the module case-insensitive, so lowercase codes such as "s" or "dndc" match the
' uppercase cases.
Option Compare Text
Imports System.Data.OleDb
Imports System.IO
Module modUSUtility
#Region "One-Time use Sub"

    ''' <summary>
    ''' Appends the mailing-info values of the given type for the named customer, joining the
    ''' customer table to its mailing-info rows by customer id. The combo is not cleared first, so
    ''' repeated calls accumulate items.
    ''' </summary>
    Public Sub LoadCustomerMailerIDComboFromCustomerName(ByRef cmb As ComboBox, ByRef db As DBOLE, ByVal customerName As String,
                                                         ByVal mailingInfoType As String)
        Try
            ' Both text values are embedded in the SQL with single quotes doubled, the customer
            ' name through SQLDoubleQuote and the type through Replace.
            Using cmd As New OleDbCommand("SELECT value FROM wlcustomerlistmailinginfo , wlcustomer WHERE " &
                                       "wlcustomer.wlcustomerid =  wlcustomerlistmailinginfo.wlcustomerid AND " &
                                       "wlcustomer.customername = '" & SQLDoubleQuote(customerName) & "' AND " &
                                       "wlcustomerlistmailinginfo.type='" & Replace(mailingInfoType, "'", "''") & "'", db.connection)
                Using dr As OleDbDataReader = cmd.ExecuteReader
                    Do While dr.Read
                        cmb.Items.Add(FVS(dr, "value"))
                    Loop
                End Using
            End Using
        Catch ex As Exception
            ' Any failure, such as a bad connection or a missing table, is reported as an OK-only
            ' warning rather than rethrown, and items added before the failure stay in the combo.
            IAddressMessage(Err, MessageType.mtWarningOKOnly, Lt("Failed to load customer information, please check your customer information."), Lt("Customer Load Failure"))
        End Try
    End Sub
    ''' <summary>
    ''' Clears the combo and fills it with the mailer id of every USPS mailer-id entry the customer
    ''' object returns. customerName is passed ByRef but is only read here.
    ''' </summary>
    Public Sub LoadCustomerNameMailerIDCombo(ByRef cmb As ComboBox, ByRef customerName As String)
        Dim cust As New Customer
        cust.SetCustomerByCustomerName(customerName)
        ' GetUSPSMailerID reads from a database, so the settings file is opened read-only and
        ' disposed once the loop ends.
        Using db As New DBOLE(GetSettingsFile(), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            cmb.Items.Clear()
            For Each mailerInfo As Customer.USMailerIDInfo In cust.GetUSPSMailerID(db)
                cmb.Items.Add(mailerInfo.MailerID)
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Fills the combo with USPeriodical objects built from each publication's mailing info rather
    ''' than with strings. The combo shows each item's ToString unless a display member is set, and
    ''' callers get the whole object back from SelectedItem.
    ''' </summary>
    Public Sub LoadPeriodicalPublicationCombo(ByRef cmb As ComboBox)
        Try
            cmb.Items.Clear()
            For Each mailingInfo As JSONCustomerMailingInfo In Customer.GetAllUSPSPublications()
                Dim per As New USPeriodical(mailingInfo)
                cmb.Items.Add(per)
            Next
        Catch ex As Exception
            Call GenericException(ex, Le("IADD:2217"), Lt("Failed to load US periodical publications"))
        End Try
    End Sub
    ''' <summary>
    ''' Maps a one-letter tray code to a display name; "" means a letter tray. Because Option
    ''' Compare Text is on, a lowercase "s" also gives Sack, and a Nothing argument compares equal
    ''' to "" and gives Letter Tray. Any unlisted code gives Pallet, the same as "P".
    ''' </summary>
    Public Function USTrayTypeToString(ByVal trayType As String) As String
        Select Case trayType
            Case "1" : Return Le("1ft Tray")
            Case "2" : Return Le("2ft Tray")
            Case "" : Return Le("Letter Tray")
            Case "S" : Return Le("Sack")
            Case "M" : Return Le("MLOCR Tray")
            Case "T" : Return Le("Flat Tray")
            Case "P" : Return Le("Pallet")
            Case "E" : Return Le("EMM Tray")
            Case "R" : Return Le("10lbs Sack")
            Case Else : Return Le("Pallet")
        End Select
    End Function


#End Region

#Region "Numeric function"
    ' ---------------------------------------------------------------------------------
    ' Procedure : FormatRemoveDecimal
    ' DateTime  : 4/23/04 11:01 AM
    ' Purpose   : Just a Visual Basic Equivalent of Format Number remove decimalr
    ' ---------------------------------------------------------------------------------
    Public Function FormatRemoveDecimal(ByVal str_Renamed As String, ByVal leadingDec As Short, ByVal trailingDec As Short)
        ' 1-based position of the decimal separator; commas count as separators for this search
        ' only, so "1,5" and "1.5" both give 2, and 0 means there is no separator.
        Dim pos As Short
        pos = InStr(1, Replace(str_Renamed, ",", "."), ".", CompareMethod.Text)
        Dim totalDec As Short
        ' Width of the result: the digits kept before the separator plus those kept after it.
        totalDec = leadingDec + trailingDec
        Select Case pos
            ' No separator: the input is treated as whole digits and padded on the left to
            ' leadingDec. Example: "7" with leadingDec 3 and trailingDec 2 becomes "007" plus ten
            ' zeros and is finally cut to "00700".
            Case 0
                If Len(str_Renamed) > leadingDec Then
                    ' The warning does not stop processing; an over-long value still flows through
                    ' and is truncated to totalDec characters at the end.
                    MsgBox(Lt("Improper input"), MsgBoxStyle.OkOnly, "iAddress™")
                End If
                str_Renamed = New String("0", Math.Max(0, leadingDec - Len(str_Renamed))) & str_Renamed & New String("0", 10)
            Case 1
                ' Separator first (".25"): all leadingDec integer places are zeros, so leadingDec
                ' 2 and trailingDec 2 give "00.25…", which ends as "0025".
                str_Renamed = New String("0", leadingDec) & str_Renamed & New String("0", 10)
            Case 2
                ' One integer digit: leadingDec - 1 zeros are prepended. "1.5" with leadingDec 2
                ' and trailingDec 2 becomes "01.5" plus ten zeros, then "0150" after the separator
                ' is removed and the string is cut to 4 characters.
                str_Renamed = New String("0", leadingDec - 1) & str_Renamed & New String("0", 10)
            Case 3
                ' Two integer digits are padded only for leadingDec 2, 3 or 4; any other
                ' leadingDec leaves the string unpadded.
                If leadingDec = 2 Then
                    str_Renamed = str_Renamed & New String("0", 10)
                ElseIf leadingDec = 3 Then
                    str_Renamed = New String("0", 1) & str_Renamed & New String("0", 10)
                ElseIf leadingDec = 4 Then
                    str_Renamed = New String("0", 2) & str_Renamed & New String("0", 10)
                End If
            Case 4
                ' Three integer digits do not fit in two leading places, so that case only warns
                ' and adds no trailing zeros.
                If leadingDec = 2 Then
                    MsgBox(Lt("Improper Input"), MsgBoxStyle.OkOnly, "iAddress™")
                ElseIf leadingDec = 3 Then
                    str_Renamed = str_Renamed & New String("0", 10)
                ElseIf leadingDec = 4 Then
                    str_Renamed = New String("0", 1) & str_Renamed & New String("0", 10)
                End If
        End Select
        ' The separator is removed only after padding, so the digit columns line up. The ten
        ' trailing zeros fill the fractional places whenever trailingDec is 10 or less.
        str_Renamed = Replace(str_Renamed, ".", "", 1, -1, CompareMethod.Text)
        str_Renamed = Replace(str_Renamed, ",", "", 1, -1, CompareMethod.Text)
        ' Truncation rather than rounding: extra fractional digits are simply dropped.
        str_Renamed = Left(str_Renamed, totalDec)
        FormatRemoveDecimal = str_Renamed
    End Function
    ''' <summary>
    ''' Multiplies by 16 ounces per pound. The ByRef argument is only read.
    ''' </summary>
    Public Function ConvertPoundsToOunces(ByRef value As Double) As Double
        Return value * 16
    End Function
    Public Function ConvertOuncesToPounds(ByRef value As Double) As Double
        Return value / 16
    End Function
#End Region

#Region "US"
    ' ======================================================================================================================================
    Public Function GetAbbrv(ByRef stateName As String) As String
        Dim res As String = ""
        Select Case UCase(stateName)
            Case "ALABAMA"
                res = "AL"
            Case "ALASKA"
                res = "AK"
            Case "AMERICAN SAMOA"
                res = "AS"
            Case "ARIZONA"
                res = "AZ"
            Case "ARKANSAS"
                res = "AR"
            Case "CALIFORNIA"
                res = "CA"
            Case "COLORADO"
                res = "CO"
            Case "CONNECTICUT"
                res = "CT"
            Case "DELAWARE"
                res = "DE"
            Case "DISTRICT OF COLUMBIA"
                res = "DC"
            Case "FEDERATED STATES OF MICRONESIA"
                res = "FM"
            Case "FLORIDA"
                res = "FL"
            Case "GEORGIA"
                res = "GA"
            Case "GUAM"
                res = "GU"
            Case "HAWAII"
                res = "HI"
            Case "IDAHO"
                res = "ID"
            Case "ILLINOIS"
                res = "IL"
            Case "INDIANA"
                res = "IN"
            Case "IOWA"
                res = "IA"
            Case "KANSAS"
                res = "KS"
            Case "KENTUCKY"
                res = "KY"
            Case "LOUISIANA"
                res = "LA"
            Case "MAINE"
                res = "ME"
            Case "MARSHALL ISLANDS"
                res = "MH"
            Case "MARYLAND"
                res = "MD"
            Case "MASSACHUSETTS"
                res = "MA"
            Case "MICHIGAN"
                res = "MI"
            Case "MINNESOTA"
                res = "MN"
            Case "MISSISSIPPI"
                res = "MS"
            Case "MISSOURI"
                res = "MO"
            Case "MONTANA"
                res = "MT"
            Case "NEBRASKA"
                res = "NE"
            Case "NEVADA"
                res = "NV"
            Case "NEW HAMPSHIRE"
                res = "NH"
            Case "NEW JERSEY"
                res = "NJ"
            Case "NEW MEXICO"
                res = "NM"
            Case "NEW YORK"
                res = "NY"
            Case "NORTH CAROLINA"
                res = "NC"
            Case "NORTH DAKOTA"
                res = "ND"
            Case "NORTHERN MARIANA ISLANDS"
                res = "MP"
            Case "OHIO"
                res = "OH"
            Case "OKLAHOMA"
                res = "OK"
            Case "OREGON"
                res = "OR"
            Case "PALAU"
                res = "PW"
            Case "PENNSYLVANIA"
                res = "PA"
            Case "PUERTO RICO"
                res = "PR"
            Case "RHODE ISLAND"
                res = "RI"
            Case "SOUTH CAROLINA"
                res = "SC"
            Case "SOUTH DAKOTA"
                res = "SD"
            ' Both "STATE OF WASHINGTON" and "WASHINGTON" map to WA.
            Case "STATE OF WASHINGTON"
                res = "WA"
            Case "TENNESSEE"
                res = "TN"
            Case "TEXAS"
                res = "TX"
            Case "UTAH"
                res = "UT"
            Case "VERMONT"
                res = "VT"
            Case "VIRGINIA"
                res = "VA"
            Case "VIRGIN ISLANDS"
                res = "VI"
            Case "WASHINGTON"
                res = "WA"
            Case "WEST VIRGINIA"
                res = "WV"
            Case "WISCONSIN"
                res = "WI"
            Case "WYOMING"
                res = "WY"
            Case "ARMED FORCES EUROPE"
                res = "AE"
            Case "ARMED FORCES PACIFIC"
                res = "AP"
            Case "ARMED FORCES AMERICAS"
                res = "AA"
        End Select
        GetAbbrv = res
    End Function
    ''' <summary>
    ''' Returns the date stored as the first field of the zone matrix file, or the fixed default
    ''' when the file is missing or that field is not exactly 8 characters after trimming.
    ''' </summary>
    Public Function GetZoneDate() As Date
        Dim allZones As String = ""
        Dim fileNumber As Short
        Dim ZoneDate As Date = DateSerial(1985, 10, 25)
        If (Not File.Exists(GetUSZoneMatrixFile())) Then
            Return ZoneDate
        End If
        fileNumber = FreeFile()
        FileOpen(fileNumber, GetUSZoneMatrixFile(), OpenMode.Input)
        ' Input reads only the first comma- or line-delimited field, and the file is closed right
        ' after.
        Input(fileNumber, allZones)
        FileClose(fileNumber)
        allZones = Trim(allZones)
        If Len(allZones) = 8 Then
            ' The 8 characters are parsed as MMDDYYYY: characters 1-2 are the month, 3-4 the day
            ' and 5-8 the year. A non-numeric field makes CShort throw.
            ZoneDate = DateSerial(CShort(Mid(allZones, 5, 4)), CShort(Mid(allZones, 1, 2)), CShort(Mid(allZones, 3, 2)))
        End If
        Return ZoneDate
    End Function
    ''' <summary>
    ''' Looks up the two-character zone between two ZIP prefixes in the binary zone matrix. Errors
    ''' come back through the same string result: "!!" when the file is missing, or a translated
    ''' message for bad input. Callers must tell these apart from a real zone.
    ''' </summary>
    Public Function GetZoneAns(ByVal zip As String, ByRef zipDestination As String) As String
        ' Only the first three characters of the origin are used; zipDestination is used as given,
        ' without trimming or truncation.
        zip = Left(Trim(zip), 3)
        'First change this function to fit the new matrix and is functioning. the matrix can only get the Zone from
        'Zip 600 to 993. Now my zip lookup is preventing the zipcode from 600 to 993, to get the Zone back. Sure I
        'can precompute the zipcode from 600 to 993 and push it into file1. However, I have a better idea. I'll let
        'the matrix compute it every time. This is to save me time because I want to through out zipbase dataset if
        'possible. Give me an example. if I want to go from 992 to 993, then the test is 992 (First 3 digit), 993 (last
        '2 is

        '            5 digit). By this time I know it is zone 9.
        Dim fileNumber As Short
        Dim buffer As String
        fileNumber = FreeFile()
        If (Not File.Exists(GetUSZoneMatrixFile())) Then
            Return "!!"
        End If
        ' The file is opened before validation, so every early return below closes it first.
        FileOpen(fileNumber, GetUSZoneMatrixFile(), OpenMode.Binary)
        'need to make sure the zip is numeric
        If Not IsNumeric(zip) Then
            FileClose(fileNumber)
            Return Lt("Zipcode must be numeric")
        ElseIf CShort(zip) < 5 Then
            FileClose(fileNumber)
            Return Lt("Invalid ZipCode")
        End If
        If Not IsNumeric(zipDestination) Then
            FileClose(fileNumber)
            Return Lt("Zipcode must be numeric")
        ElseIf CShort(zipDestination) < 5 Then
            FileClose(fileNumber)
            Return Lt("Invalid ZipCode")
        End If
        Dim position1 As Integer
        Dim zipSkip1 As Integer
        ' The matrix is row-major with 2000 bytes per origin prefix, which is 1000 two-byte cells
        ' indexed by destination.
        zipSkip1 = CInt(zip) * 2000
        Dim zipOffSet As Integer
        zipOffSet = CInt(zipDestination) * 2
        ' 1-based byte position of the cell. For origin 992 and destination 993 it is 992*2000 -
        ' 2000 + 993*2 - 1 = 1,983,985, and the two characters there are the zone.
        position1 = zipSkip1 - 2000 + (zipOffSet - 1)
        ' The buffer is sized to two characters so FileGet reads exactly one cell.
        buffer = Space(2)
        FileGet(fileNumber, buffer, position1, False)
        FileClose(fileNumber)
        ' A "0" cell only yields to the message loop; the buffer is still returned unchanged.
        If Trim(buffer) = "0" Then
            Application.DoEvents()
        End If
        Return buffer
    End Function
    ''' <summary>
    ''' Sets bundleMin and bundleMax (pieces per bundle) from the mail class (name or numeric code),
    ''' the piece type, the thickness and the weight. Thickness and weight are used as divisors, so
    ''' callers pass positive values. If the class or piece type matches no case, the caller's
    ''' existing value for that output is kept.
    ''' </summary>
    Public Sub GetBundleMinAndMax(ByRef bundleMin As Integer, ByRef bundleMax As Integer, ByRef mailClass As String, ByRef pieceType As String, ByRef thickness As Double, ByRef weight As Double)
        Select Case UCase(mailClass)
            Case "FIRST CLASS MAIL", "100" : bundleMin = 10
            Case "STANDARD MAIL", "101"
                ' Standard mail pieces thicker than 0.72 need a minimum of 11 pieces instead of
                ' 10.
                If thickness > 0.72 Then
                    bundleMin = 11
                Else
                    bundleMin = 10
                End If
                If pieceType = "IRREGULARPARCEL" Then
                    ' pieceType is ByRef, so the caller also sees IRREGULARPARCEL rewritten to
                    ' PARCEL, and the piece-type Select below treats it as a parcel.
                    pieceType = "PARCEL"
                End If
            Case "PERIODICALS MAIL", "102", UCase("Periodical Mail") : bundleMin = 6
            Case "BOUND PRINTED MATTER", "103"
                'handle min
                If pieceType = "FLAT" Then
                    'Bundle min per the barcode Clerks would be 160lbs
                    bundleMin = 160 / weight
                    ' The minimum comes from a 160 lb total. At weight 20 it is 160/20 = 8; at
                    ' weight 10 it is 16, which is capped to 10. Assigning the Double to an
                    ' Integer rounds to the nearest whole number.
                    If bundleMin > 10 Then bundleMin = 10
                ElseIf pieceType = "PARCEL" Then
                    If weight < 32 Then
                        bundleMin = 10
                    Else
                        ' Heavy parcels at 32 or more use floor(320/weight). Weight 40 gives 8.
                        bundleMin = Floor(320 / weight)
                    End If
                End If
        End Select

        Select Case UCase(pieceType)
            ' Letters and cards are limited by a 6-unit stack: thickness 0.5 gives floor(6/0.5) =
            ' 12 pieces.
            Case ("LETTER"), ("CARD") : bundleMax = Floor(6 / thickness)
            Case "FLAT"
                If ((UCase(mailClass) = "BOUND PRINTED MATTER" Or UCase(mailClass) = "103")) Then
                    ' Bound printed matter flats and parcels are limited by a 320 lb total instead
                    ' of thickness. Weight 20 gives 16.
                    bundleMax = 320 / weight
                Else
                    bundleMax = Floor(6 / thickness)
                End If
            Case "PARCEL"
                If ((UCase(mailClass) = "BOUND PRINTED MATTER" Or UCase(mailClass) = "103")) Then
                    bundleMax = 320 / weight
                Else
                    bundleMax = Floor(6 / thickness)
                End If
        End Select

        ' The maximum is raised so it is never below the minimum. BPM parcels of weight 40 give
        ' min 8 and max 8, so nothing changes there.
        If bundleMin > bundleMax Then
            bundleMax = bundleMin
        End If

        ' Periodicals get an extra weight cap of floor(320/weight) after the thickness limit. A
        ' flat of thickness 0.25 and weight 16 goes from 24 down to 20.
        If (UCase(mailClass) = "PERIODICALS MAIL" Or mailClass = "102" Or mailClass = "Periodical Mail") Then
            Dim tmp As Double
            tmp = 320 / weight
            If Floor(tmp) < bundleMax Then
                bundleMax = Floor(tmp)
            End If
        End If
    End Sub
    ' ---------------------------------------------------------------------------------
    ' Procedure : GetLabelListDrop
    ' DateTime  : 8/18/04 12:08 PM
    ' ---------------------------------------------------------------------------------

    Public Function GetLabelListDrop(ByRef mailClass As Short, ByRef entryLevel As String) As String
        Dim label As String = ""
        Select Case entryLevel
            Case "DNDC"
                If mailClass = 101 Or mailClass = 103 Then
                    label = "L601"
                End If
            Case "DADC"
                If mailClass = 102 Then
                    label = "L004C"
                ElseIf mailClass = 101 Or mailClass = 103 Then
                    label = "L004B"
                End If
            Case "DSCF"
                label = "L002C"
        End Select
        Return label
    End Function

    ''' <summary>
    ''' Maps codes 100 to 103 to display names and returns "" for any other code. Code 102 gives
    ''' "Periodical Mail", which GetMailClassNumber and GetBundleMinAndMax both accept.
    ''' </summary>
    Public Function GetMailClass(ByRef mailClass As Short) As String
        Select Case mailClass
            Case 100 : Return "First Class Mail"
            Case 101 : Return "Standard Mail"
            Case 102 : Return "Periodical Mail"
            Case 103 : Return "Bound Printed Matter"
        End Select
        Return String.Empty
    End Function
    ''' <summary>
    ''' Reverse of GetMailClass that also accepts the plural "PERIODICALS MAIL" and "MARKETING MAIL"
    ''' (both map to the Standard code 101). Names that match nothing, such as a numeric string, go
    ''' unchanged to GetAnyShort.
    ''' </summary>
    Public Function GetMailClassNumber(ByVal mailClassName As String) As Short
        Dim mc As String = mailClassName.ToUpper()
        If mc = "First Class Mail".ToUpper() OrElse mc = "FIRST CLASS MAIL" Then
            Return 100
        ElseIf mc = "Standard Mail".ToUpper() OrElse mc = "STANDARD MAIL" OrElse mc = "Marketing Mail".ToUpper OrElse mc = "MARKETING MAIL" Then
            Return 101
        ElseIf mc = "Periodical Mail".ToUpper() OrElse mc = "PERIODICALS MAIL" Then
            Return 102
        ElseIf mc = "Bound Printed Matter".ToUpper() OrElse mc = "BOUND PRINTED MATTER" Then
            Return 103
        Else
            Return GetAnyShort(mailClassName)
        End If
    End Function
    ''' <summary>
    ''' Checks that a destination ZIP belongs to a facility of the given type in pave.mdb. Both
    ''' ByRef arguments are written back trimmed, and the facility type is also uppercased. Any
    ''' facility type other than DBMC, DNDC or SCF returns True once the ZIP is numeric.
    ''' </summary>
    Public Function ValidateDestinationFacilityZip(ByRef zip As String, ByRef FacilityType As String) As Boolean
        FacilityType = FacilityType.Trim.ToUpper
        zip = zip.Trim
        If Not IsNumeric(zip) Then
            Return False
        End If
        Using db As New DBOLE(GetUSDataCurrentPath() & "\pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            Dim cmd As New OleDbCommand
            cmd.Connection = db.connection
            If (FacilityType = "DBMC" Or FacilityType = "DNDC") Then
                ' L601 stores full ZIPs, so the comparison uses the first three characters of both
                ' sides. Only numeric text reaches this concatenation.
                cmd.CommandText = "SELECT count(*) as total FROM L601 WHERE left(zip,3) = '" & Left(zip, 3) & "'"
                Using dr As OleDbDataReader = cmd.ExecuteReader
                    ' A missing row or a count below 1 fails validation.
                    If Not dr.Read OrElse Not (1 <= FVI(dr, "total")) Then
                        Return False
                    End If
                End Using
            End If
            If FacilityType = "SCF" Then
                ' L002C is compared as a whole against the three-digit prefix, so its zip column
                ' holds three-digit values.
                cmd.CommandText = "SELECT count(*) as total FROM L002C WHERE zip = '" & Left(zip, 3) & "'"
                Using dr As OleDbDataReader = cmd.ExecuteReader
                    If Not dr.Read OrElse Not (1 <= FVI(dr, "total")) Then
                        Return False
                    End If
                End Using
            End If
        End Using
        Return True
    End Function
    ''' <summary>
    ''' Returns the pdf column of the first ReportInfo row for the report, or "" when there is none.
    ''' </summary>
    Public Function GetPDFBackGround(ByRef db As DBOLE, ByRef reportName As String) As String
        Using cmd As New OleDbCommand("SELECT pdf FROM ReportInfo WHERE report='" & Replace(reportName, "'", "''") & "'", db.connection)
            Using dr As OleDbDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return FVS(dr, "pdf")
                End If
                Return String.Empty
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Upserts one ReportInfo row per report: the old row is deleted, then a new one is inserted.
    ''' The INSERT lists no columns, so the table's column order must be report, title, pdf. Nothing
    ''' happens if db is Nothing or the table is absent.
    ''' </summary>
    Public Sub InsertIntoReportInfoTable(ByRef db As DBOLE, ByRef reportName As String, ByRef title As String, ByRef PDFBackGround As String)
        If db IsNot Nothing AndAlso db.DoesTableExist("ReportInfo") Then
            db.Execute("DELETE FROM ReportInfo WHERE report='" & Replace(reportName, "'", "''") & "'")
            db.Execute("INSERT INTO ReportInfo VALUES('" & Replace(reportName, "'", "''") & "','" & Replace(title, "'", "''") & "','" & Replace(PDFBackGround, "'", "''") & "')")
        End If
    End Sub
#End Region

#Region "City State cities"
    ''' <summary>
    ''' Fills city and state for a ZIP from CityState.mdb. Input of five or more characters is cut
    ''' to five, so a ZIP+4 such as "123456789" is looked up as "12345". When no row matches, city
    ''' becomes the "unknown zip" text and state becomes "--". On an exception both ByRef outputs
    ''' are left as they were.
    ''' </summary>
    Public Sub FindCityStateText(ByVal zipcode As String, ByRef city As String, ByRef state As String)
        Try
            Using db As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                Dim sqlCityState As String
                If Len(zipcode) >= 5 Then
                    sqlCityState = "SELECT DISTINCT Prefered_City_Name as pcn, State_Abbrev as sa FROM Detail_Records WHERE Zipcode='" & Replace(Mid(zipcode, 1, 5), "'", "''") & "'"
                Else
                    sqlCityState = "SELECT DISTINCT Prefered_City_Name as pcn, State_Abbrev as sa FROM Detail_Records WHERE Zipcode='" & Replace(zipcode, "'", "''") & "'"
                End If
                Dim cmd As New OleDbCommand
                cmd.Connection = db.connection
                cmd.CommandText = sqlCityState

                Using dr As OleDbDataReader = cmd.ExecuteReader
                    ' DISTINCT may return several city/state pairs, but only the first row read is
                    ' used.
                    If dr.Read Then
                        city = FVS(dr, "pcn")
                        state = FVS(dr, "sa")
                    Else
                        city = Le("unknown zip")
                        state = "--"
                    End If
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2368"))
        End Try
    End Sub
    ''' <summary>
    ''' Writes the lookup result into two text boxes. The locals start empty, so if the lookup fails
    ''' with an exception both boxes are cleared.
    ''' </summary>
    Public Sub FindCityState(ByVal zipcode As String, ByRef textCity As TextBox, ByRef textState As TextBox)
        Dim city As String = String.Empty
        Dim state As String = String.Empty
        FindCityStateText(zipcode, city, state)
        textCity.Text = city
        textState.Text = state
    End Sub
#End Region

#Region "State"
    ''' <summary>
    ''' Normalizes a state in many written forms to its two-letter code. The input is trimmed and
    ''' uppercased, and each branch accepts the full name, the code, an underscore form such as
    ''' "A_L", and some short forms or listed misspellings. Input that matches no branch returns "".
    ''' A Nothing argument makes Trim throw.
    ''' </summary>
    Public Function AbbreviateState(ByVal state As String) As String
        Dim stateAbbrev As String = ""
        Dim abbrevState As String = state.Trim.ToUpper
        If abbrevState = "ALABAMA" OrElse abbrevState = "AL" OrElse abbrevState = "ALA" OrElse abbrevState = "ALAB" OrElse abbrevState = "A_L" Then
            stateAbbrev = "AL"
        ElseIf abbrevState = "ALASKA" OrElse abbrevState = "AK" OrElse abbrevState = "A_K" OrElse abbrevState = "ALSAKA" Then
            stateAbbrev = "AK"
        ElseIf abbrevState = "AMERICAN SAMOA" OrElse abbrevState = "AS" OrElse abbrevState = "A_S" Then
            stateAbbrev = "AS"
        ElseIf abbrevState = "ARIZONA" OrElse abbrevState = "AZ" OrElse abbrevState = "ARZIONA" Then
            stateAbbrev = "AZ"
        ElseIf abbrevState = "ARKANSAS" OrElse abbrevState = "AR" Then
            stateAbbrev = "AR"
        ElseIf abbrevState = "CALIFORNIA" OrElse abbrevState = "CA" OrElse abbrevState = "CALI" OrElse abbrevState = "C_A" OrElse abbrevState = "CALFIONIA" Then
            stateAbbrev = "CA"
        ElseIf abbrevState = "COLORADO" OrElse abbrevState = "CO" OrElse abbrevState = "COL" OrElse abbrevState = "C_O" Then
            stateAbbrev = "CO"
        ElseIf abbrevState = "CONNECTICUT" OrElse abbrevState = "CT" OrElse abbrevState = "C_O" OrElse abbrevState = "CONN" Then
            stateAbbrev = "CT"
        ElseIf abbrevState = "DELAWARE" OrElse abbrevState = "DE" OrElse abbrevState = "DEL" OrElse abbrevState = "D_E" Then
            stateAbbrev = "DE"
        ElseIf abbrevState = "DISTRICT OF COLUMBIA" OrElse abbrevState = "DC" OrElse abbrevState = "D_C" Then
            stateAbbrev = "DC"
        ElseIf abbrevState = "FEDERATED STATES OF MICRONESIA" OrElse abbrevState = "FM" Then
            stateAbbrev = "FM"
        ElseIf abbrevState = "FLORIDA" OrElse abbrevState = "FL" OrElse abbrevState = "F_L" OrElse abbrevState = "FLOR" Then
            stateAbbrev = "FL"
        ElseIf abbrevState = "GEORGIA" OrElse abbrevState = "GA" OrElse abbrevState = "GEOR" OrElse abbrevState = "G_A" Then
            stateAbbrev = "GA"
        ElseIf abbrevState = "GUAM" OrElse abbrevState = "GU" OrElse abbrevState = "G_U" Then
            stateAbbrev = "GU"
        ElseIf abbrevState = "HAWAII" OrElse abbrevState = "HI" OrElse abbrevState = "HAW" OrElse abbrevState = "H_I" Then
            stateAbbrev = "HI"
        ElseIf abbrevState = "IDAHO" OrElse abbrevState = "ID" OrElse abbrevState = "IDA" OrElse abbrevState = "I_D" Then
            stateAbbrev = "ID"
        ElseIf abbrevState = "ILLINOIS" OrElse abbrevState = "IL" OrElse abbrevState = "I_L" Then
            stateAbbrev = "IL"
        ElseIf abbrevState = "INDIANA" OrElse abbrevState = "IN" OrElse abbrevState = "I_N" Then
            stateAbbrev = "IN"
        ElseIf abbrevState = "IOWA" OrElse abbrevState = "IA" OrElse abbrevState = "I_A" Then
            stateAbbrev = "IA"
        ElseIf abbrevState = "KANSAS" OrElse abbrevState = "KS" OrElse abbrevState = "KAN" Then
            stateAbbrev = "KS"
        ElseIf abbrevState = "KENTUCKY" OrElse abbrevState = "KY" OrElse abbrevState = "KENUTCKY" Then
            stateAbbrev = "KY"
        ElseIf abbrevState = "LOUISIANA" OrElse abbrevState = "LA" OrElse abbrevState = "L_A" Then
            stateAbbrev = "LA"
        ElseIf abbrevState = "MAINE" OrElse abbrevState = "ME" Then
            stateAbbrev = "ME"
        ElseIf abbrevState = "MARSHALL ISLANDS" OrElse abbrevState = "MH" OrElse abbrevState = "M_H" Then
            stateAbbrev = "MH"
        ElseIf abbrevState = "MARYLAND" OrElse abbrevState = "MD" Then
            stateAbbrev = "MD"
        ElseIf abbrevState = "MASSACHUSETTS" OrElse abbrevState = "MA" OrElse abbrevState = "MASS" Then
            stateAbbrev = "MA"
        ElseIf abbrevState = "MICHIGAN" OrElse abbrevState = "MI" OrElse abbrevState = "MICH" Then
            stateAbbrev = "MI"
        ElseIf abbrevState = "MINNESOTA" OrElse abbrevState = "MN" Then
            stateAbbrev = "MN"
        ElseIf abbrevState = "MISSISSIPPI" OrElse abbrevState = "MS" Then
            stateAbbrev = "MS"
        ElseIf abbrevState = "MISSOURI" OrElse abbrevState = "MO" OrElse abbrevState = "M_O" Then
            stateAbbrev = "MO"
        ElseIf abbrevState = "MONTANA" OrElse abbrevState = "MT" OrElse abbrevState = "MONT" Then
            stateAbbrev = "MT"
        ElseIf abbrevState = "NEBRASKA" OrElse abbrevState = "NE" OrElse abbrevState = "NEB" Then
            stateAbbrev = "NE"
        ElseIf abbrevState = "NEVADA" OrElse abbrevState = "NV" OrElse abbrevState = "NEV" OrElse abbrevState = "NEVA" Then
            stateAbbrev = "NV"
        ElseIf abbrevState = "NEW HAMPSHIRE" OrElse abbrevState = "NH" OrElse abbrevState = "NEW HAMP" Then
            stateAbbrev = "NH"
        ElseIf abbrevState = "NEW JERSEY" OrElse abbrevState = "NJ" OrElse abbrevState = "NEW JERS" Then
            stateAbbrev = "NJ"
        ElseIf abbrevState = "NEW MEXICO" OrElse abbrevState = "NM" OrElse abbrevState = "NEW MEX" Then
            stateAbbrev = "NM"
        ElseIf abbrevState = "NEW YORK" OrElse abbrevState = "NY" Then
            stateAbbrev = "NY"
        ElseIf abbrevState = "NORTH CAROLINA" OrElse abbrevState = "NC" OrElse abbrevState = "NORTH CARO" Then
            stateAbbrev = "NC"
        ElseIf abbrevState = "NORTH DAKOTA" OrElse abbrevState = "ND" OrElse abbrevState = "NORTH DAT" Then
            stateAbbrev = "ND"
        ElseIf abbrevState = "NORTHERN MARIANA ISLANDS" OrElse abbrevState = "MP" OrElse abbrevState = "NORTHERN MAIRNA ISLANDS" Then
            stateAbbrev = "MP"
        ElseIf abbrevState = "OHIO" OrElse abbrevState = "OH" OrElse abbrevState = "OHI" Then
            stateAbbrev = "OH"
        ElseIf abbrevState = "OKLAHOMA" OrElse abbrevState = "OK" OrElse abbrevState = "OKLA" Then
            stateAbbrev = "OK"
        ElseIf abbrevState = "OREGON" OrElse abbrevState = "OR" OrElse abbrevState = "O_R" Then
            stateAbbrev = "OR"
        ElseIf abbrevState = "PALAU" OrElse abbrevState = "PW" Then
            stateAbbrev = "PW"
        ElseIf abbrevState = "PENNSYLVANIA" OrElse abbrevState = "PA" OrElse abbrevState = "P_A" Then
            stateAbbrev = "PA"
        ElseIf abbrevState = "PUERTO RICO" OrElse abbrevState = "PURETO RICO" OrElse abbrevState = "PR" OrElse abbrevState = "P_R" Then
            stateAbbrev = "PR"
        ElseIf abbrevState = "RHODE ISLAND" OrElse abbrevState = "RI" OrElse abbrevState = "R_I" OrElse abbrevState = "RHODE_ISLAND" OrElse abbrevState = "RHODE-ISLAND" OrElse abbrevState = "RHODEISLAND" Then
            stateAbbrev = "RI"
        ElseIf abbrevState = "SOUTH CAROLINA" OrElse abbrevState = "SC" OrElse abbrevState = "S_C" OrElse abbrevState = "SOUTH_CAROLINA" OrElse abbrevState = "SOUTH-CAROLINA" OrElse abbrevState = "SOUTHCAROLINA" OrElse abbrevState = "S CAROLINA" OrElse abbrevState = "S_CAROLINA" OrElse abbrevState = "S-CAROLINA" OrElse abbrevState = "SCAROLINA" Then
            stateAbbrev = "SC"
        ElseIf abbrevState = "SOUTH DAKOTA" OrElse abbrevState = "SD" OrElse abbrevState = "SOUTH_DAKOTA" OrElse abbrevState = "SOUTH-DAKOTA" OrElse abbrevState = "SOUTHDAKOTA" Then
            stateAbbrev = "SD"
        ElseIf abbrevState = "TENNESSEE" OrElse abbrevState = "TN" OrElse abbrevState = "T_N" Then
            stateAbbrev = "TN"
        ElseIf abbrevState = "TEXAS" OrElse abbrevState = "TX" OrElse abbrevState = "T_X" Then
            stateAbbrev = "TX"
        ElseIf abbrevState = "UTAH" OrElse abbrevState = "UT" OrElse abbrevState = "U_T" Then
            stateAbbrev = "UT"
        ElseIf abbrevState = "VERMONT" OrElse abbrevState = "VT" OrElse abbrevState = "V_T" Then
            stateAbbrev = "VT"
        ElseIf abbrevState = "VIRGIN ISLANDS" OrElse abbrevState = "VI" OrElse abbrevState = "VIRGIN_ISLANDS" OrElse abbrevState = "VIRGIN-ISLANDS" OrElse abbrevState = "VIRGINISLANDS" OrElse abbrevState = "V ISLANDS" OrElse abbrevState = "V_ISLANDS" Then
            stateAbbrev = "VI"
        ElseIf abbrevState = "VIRGINIA" OrElse abbrevState = "VIRGINA" OrElse abbrevState = "VA" OrElse abbrevState = "V_A" OrElse abbrevState = "VIGRINA" Then
            stateAbbrev = "VA"
        ElseIf abbrevState = "WASHINGTON" OrElse abbrevState = "WA" OrElse abbrevState = "W_A" OrElse abbrevState = "WASH" Then
            stateAbbrev = "WA"
        ElseIf abbrevState = "WEST VIRGINIA" OrElse abbrevState = "WV" OrElse abbrevState = "WEST_VIRGINIA" OrElse abbrevState = "WEST-VIRGINIA" OrElse abbrevState = "WESTVIRGINIA" OrElse abbrevState = "W VIRGINIA" OrElse abbrevState = "W-VIRGINIA" OrElse abbrevState = "WVIRGINIA" Then
            stateAbbrev = "WV"
        ElseIf abbrevState = "WISCONSIN" OrElse abbrevState = "WI" OrElse abbrevState = "W_I" Then
            stateAbbrev = "WI"
        ElseIf abbrevState = "WYOMING" OrElse abbrevState = "WY" OrElse abbrevState = "W_Y" Then
            stateAbbrev = "WY"
        ElseIf abbrevState = "AE" OrElse abbrevState = "ARMED FORCES EUROPE" Then
            stateAbbrev = "AE"
        ElseIf abbrevState = "AP" OrElse abbrevState = "ARMED FORCES PACIFIC" Then
            stateAbbrev = "AP"
        ElseIf abbrevState = "AA" OrElse abbrevState = "ARMED FORCES AMERICAS" Then
            stateAbbrev = "AA"
        End If
        Return stateAbbrev
    End Function
#End Region

#Region "Multi Languages"
    ''' <summary>
    ''' For French the currency text is placed before the number; for Spanish it is placed after.
    ''' Any other language returns the text unchanged.
    ''' </summary>
    Public Function AddDollarSign(ByVal text As String, ByVal currentLanguage As Integer) As String
        If currentLanguage = LanguageEnum.French Then
            Return Le("$") & text
        ElseIf currentLanguage = LanguageEnum.Spanish Then
            Return text & Le("$")
        End If
        Return text
    End Function
#End Region

#Region " 99 Check Function for us "

#Region "Historical Data"
    ''' <summary>
    ''' Builds the set of drop-ship keys from pave.mdb: code plus 5-digit ZIP for every row, and
    ''' also code plus 3-digit prefix unless the code equals Le("D"). For example, code "S" with ZIP
    ''' "12345" adds "S12345" and "S123". Callers test membership with Contains.
    ''' </summary>
    Public Function LoadDropPoints() As HashSet(Of String)
        Dim result As New HashSet(Of String)
        Using db As New DBOLE(AddDirSep(GetUSDataCurrentPath()) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            ' Grouping on code and the 5-digit ZIP means rows that differ only in ZIP+4 give one
            ' key.
            Using cmd As New OleDb.OleDbCommand("SELECT code, mid(zip,1,5) as zip5 from DROP_SHIP_ADDRESS group by code, mid(zip, 1, 5)", db.connection)
                Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader
                    Dim str As String
                    Do While dr.Read
                        str = FVS(dr, "code") & FVS(dr, "zip5")
                        If Not result.Contains(str) Then
                            result.Add(str)
                        End If
                        If Le("D") <> FVS(dr, "code") Then
                            ' Substring(0, 3) requires the ZIP to have at least three characters.
                            str = FVS(dr, "code") & FVS(dr, "zip5").Substring(0, 3)
                            If Not result.Contains(str) Then
                                result.Add(str)
                            End If
                        End If
                    Loop
                End Using
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' True only when the trimmed value is exactly five characters long and the table has a row
    ''' whose zip column equals it. Blank input and any Select failure, such as a table without a
    ''' zip column, return False.
    ''' </summary>
    Public Function IsZipcode(ByRef Distinct_Zipcode_DataTable As DataTable, ByVal zip As String) As Boolean
        If String.IsNullOrWhiteSpace(zip) Then Return False
        zip = zip.Trim
        If zip.Length <> 5 Then Return False

        Try
            ' Quotes are doubled because the value is embedded in a DataTable filter expression.
            Return Distinct_Zipcode_DataTable.Select("zip='" & zip.Replace("'", "''") & "'").Length > 0
        Catch ex As Exception
            'No need to log here. Just return false;
            Return False
        End Try
    End Function
#End Region
#End Region
    ''' <summary>
    ''' Maps a one-letter entry code to the entry-level names used by GetLabelListDrop: B or F give
    ''' DNDC, A gives DADC, S gives DSCF and D gives DDU. Blank or unknown codes give NONE. Under
    ''' Option Compare Text, lowercase codes map the same way.
    ''' </summary>
    Public Function EntryCodeToLevel(ByRef entryCodeV As String) As String
        If String.IsNullOrWhiteSpace(entryCodeV) Then Return "NONE".ToUpper()

        Select Case entryCodeV
            Case "B", "F" : Return "DNDC".ToUpper()
            Case "A" : Return "DADC".ToUpper()
            Case "S" : Return "DSCF".ToUpper()
            Case "D" : Return "DDU".ToUpper()
        End Select
        Return "NONE".ToUpper()
    End Function

End Module
