' Helpers for US mail handling: they fill combo boxes from customer and publication data,
' translate USPS codes (tray types, mail class numbers, entry codes, state names) into text or
' abbreviations, compute bundle size limits, read a binary zone matrix file, and look up
' city/state, drop points and facility ZIPs in Access databases through DBOLE. The methods do not
' share state and can be called in any order. Most database helpers open and dispose their own
' read-only DBOLE, but LoadCustomerMailerIDComboFromCustomerName, GetPDFBackGround and
' InsertIntoReportInfoTable use a connection the caller already holds open. FindCityState wraps
' FindCityStateText, and GetZoneDate and GetZoneAns read the same zone matrix file.
Imports belrorix.calsarixRecordSets
Imports belrorix.calsarixLanguages

Module modUSUtility
    ''' <summary>
    ''' Loads the mailer IDs for a customer name into a combobox.
    ''' </summary>
    Public Sub LoadCustomerMailerIDComboFromCustomerName(ByRef cmb As ComboBox, ByRef db As DBOLE, ByVal customerName As String, ByVal mailingInfoType As String)
        Try
            ' Links each mailing-info row to its customer by id and filters on the customer name
            ' and the info type. Rows are appended without clearing the combo first, so calling
            ' this twice adds the values twice.
            Using cmd As New OleDb.OleDbCommand("SELECT value FROM wlcustomerlistmailinginfo , wlcustomer WHERE wlcustomer.wlcustomerid =  wlcustomerlistmailinginfo.wlcustomerid AND wlcustomer.customername = '" + modStandardUtils.SQLDoubleQuote(customerName) + "' AND wlcustomerlistmailinginfo.type=?", db.connection)
                ' OleDb binds "?" markers by position, not by name, so this single parameter fills
                ' the type placeholder. A Nothing type is sent as an empty string.
                cmd.Parameters.AddWithValue("@type", If(mailingInfoType, String.Empty))
                Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader()
                    While rs.Read
                        cmb.Items.Add(modSTDRecordSetUtils.FVS(rs, "value"))
                    End While
                End Using
            End Using
        Catch ex As Exception
            ' Any failure shows a message built from the VB Err object and then returns. Items
            ' added before the failure stay in the combo.
            modGenericErrorVB6.IAddressMessage(Err, MessageType.CustomError, modInternationalization.Lt("Failed to load customer information, please check your customer information."), modInternationalization.Lt("Customer Load Failure"), False)
        End Try
    End Sub

    Public Sub LoadCustomerNameMailerIDCombo(ByRef cmb As ComboBox, ByRef customerName As String)
        ' The customer is resolved by name before the settings database is opened. The mailer IDs
        ' are then read through that read-only connection. There is no error handling here, so
        ' exceptions reach the caller.
        Dim cust As Customer = New Customer
        cust.SetCustomerByCustomerName(customerName)

        Using db As DBOLE = New DBOLE(modSettings.GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            ' This method clears the combo first, unlike
            ' LoadCustomerMailerIDComboFromCustomerName, so repeated calls do not stack entries.
            cmb.Items.Clear()
            For Each mailerId As Customer.USMailerIDInfo In cust.GetUSPSMailerID(db)
                cmb.Items.Add(mailerId.MailerID)
            Next
        End Using
    End Sub


    Public Sub LoadPeriodicalPublicationCombo(ByRef cmb As ComboBox)
        Try
            cmb.Items.Clear()
            ' Whole USPeriodical objects are added, not strings, so code reading SelectedItem gets
            ' a USPeriodical back. If loading fails partway, the items added so far remain.
            For Each mailingInfo As JSONCustomerMailingInfo In Customer.GetAllUSPSPublications()
                Dim pub As USPeriodical = New USPeriodical(mailingInfo)
                cmb.Items.Add(pub)
            Next
        Catch ex As Exception
            GenericException(ex, Le("IADD:2217"), Lt("Failed to load US periodical publications"))
        End Try
    End Sub

    Public Function USTrayTypeToString(ByVal trayType As String) As String
        ' The match is exact and case-sensitive, so "s" is not "S". An empty string means a letter
        ' tray; a Nothing string also compares equal to "" in VB. Any unknown code falls through
        ' to "Pallet", the same result as "P".
        Select Case trayType
            Case "1"
                USTrayTypeToString = Le("1ft Tray")
            Case "2"
                USTrayTypeToString = Le("2ft Tray")
            Case ""
                USTrayTypeToString = Le("Letter Tray")
            Case "S"
                USTrayTypeToString = Le("Sack")
            Case "M"
                USTrayTypeToString = Le("MLOCR Tray")
            Case "T"
                USTrayTypeToString = Le("Flat Tray")
            Case "P"
                USTrayTypeToString = Le("Pallet")
            Case "E"
                USTrayTypeToString = Le("EMM Tray")
            Case "R"
                USTrayTypeToString = Le("10lbs Sack")
            Case Else
                USTrayTypeToString = Le("Pallet")
        End Select
    End Function

    Public Function FormatRemoveDecimal(ByVal str_Renamed As String, ByVal leadingDec As Short, ByVal trailingDec As Short)
        Dim test As Short
        Dim complete As Short
        ' InStr gives the 1-based position of the first decimal separator, with commas treated as
        ' dots, or 0 when there is none. That position picks how many leading zeros to add so the
        ' integer part is leadingDec digits wide.
        test = InStr(1, Replace(str_Renamed, ",", "."), ".")
        ' The result is cut to this many characters once the separators are removed. The ten
        ' appended zeros make sure there are enough trailing digits.
        complete = leadingDec + trailingDec
        Select Case test
            Case 0
                ' With no separator, input longer than leadingDec shows a warning but is still
                ' processed. Math.Max then adds no padding. Example: "12345" with leading 3 and
                ' trailing 2 stays "12345".
                If Len(str_Renamed) > leadingDec Then
                    MsgBox(Lt("Improper input"), MsgBoxStyle.OkOnly, "iAddress™")
                End If
                ' Example with no separator: "12", leading 3, trailing 2 becomes "0" & "12" &
                ' zeros, which is cut to "01200".
                str_Renamed = New String("0", Math.Max(0, leadingDec - Len(str_Renamed))) & str_Renamed & New String("0", 10)
            Case 1
                str_Renamed = New String("0", leadingDec) & str_Renamed & New String("0", 10)
            Case 2
                ' Example: "3.5", leading 3, trailing 2 becomes "00" & "3.5" & zeros, i.e.
                ' "003.50000000000". Removing the dot and taking 5 characters gives "00350".
                str_Renamed = New String("0", leadingDec - 1) & str_Renamed & New String("0", 10)
            Case 3
                ' Only leadingDec values 2, 3 and 4 are handled when the separator is third or
                ' fourth. Any other value leaves the string unpadded, with no zeros appended.
                If leadingDec = 2 Then
                    str_Renamed = str_Renamed & New String("0", 10)
                ElseIf leadingDec = 3 Then
                    str_Renamed = "0" & str_Renamed & New String("0", 10)
                ElseIf leadingDec = 4 Then
                    str_Renamed = "00" & str_Renamed & New String("0", 10)
                End If
            Case 4
                If leadingDec = 2 Then
                    ' A separator in position 4 means three integer digits, too many for a
                    ' two-digit integer part. The warning is shown and the string is left as it
                    ' is. A separator beyond position 4 matches no case and gets no padding at
                    ' all.
                    MsgBox(Lt("Improper Input"), MsgBoxStyle.OkOnly, "iAddress™")
                ElseIf leadingDec = 3 Then
                    str_Renamed = str_Renamed & New String("0", 10)
                ElseIf leadingDec = 4 Then
                    str_Renamed = "0" & str_Renamed & New String("0", 10)
                End If
        End Select
        str_Renamed = Replace(str_Renamed, ".", "")
        str_Renamed = Replace(str_Renamed, ",", "")
        str_Renamed = Microsoft.VisualBasic.Left(str_Renamed, complete)
        FormatRemoveDecimal = str_Renamed
    End Function

    Public Function ConvertPoundsToOunces(ByRef value As Double) As Double
        ' Multiplies by 16. The argument is ByRef but is not modified.
        ConvertPoundsToOunces = value * 16
    End Function

    Public Function ConvertOuncesToPounds(ByRef value As Double) As Double
        ' 0.0625 is exactly 1/16 in binary floating point, so this is an exact division by 16.
        ConvertOuncesToPounds = value * 0.0625
    End Function

    Public Function GetAbbrv(ByRef stateName As String) As String
        Dim state As String = ""
        ' Only full names match. The input is upper-cased but not trimmed, so " Ohio" returns "".
        ' Both "WASHINGTON" and "STATE OF WASHINGTON" give "WA". Any unmatched name returns "".
        Select Case UCase(stateName)
            Case "ALABAMA"
                state = "AL"
            Case "ALASKA"
                state = "AK"
            Case "AMERICAN SAMOA"
                state = "AS"
            Case "ARIZONA"
                state = "AZ"
            Case "ARKANSAS"
                state = "AR"
            Case "CALIFORNIA"
                state = "CA"
            Case "COLORADO"
                state = "CO"
            Case "CONNECTICUT"
                state = "CT"
            Case "DELAWARE"
                state = "DE"
            Case "DISTRICT OF COLUMBIA"
                state = "DC"
            Case "FEDERATED STATES OF MICRONESIA"
                state = "FM"
            Case "FLORIDA"
                state = "FL"
            Case "GEORGIA"
                state = "GA"
            Case "GUAM"
                state = "GU"
            Case "HAWAII"
                state = "HI"
            Case "IDAHO"
                state = "ID"
            Case "ILLINOIS"
                state = "IL"
            Case "INDIANA"
                state = "IN"
            Case "IOWA"
                state = "IA"
            Case "KANSAS"
                state = "KS"
            Case "KENTUCKY"
                state = "KY"
            Case "LOUISIANA"
                state = "LA"
            Case "MAINE"
                state = "ME"
            Case "MARSHALL ISLANDS"
                state = "MH"
            Case "MARYLAND"
                state = "MD"
            Case "MASSACHUSETTS"
                state = "MA"
            Case "MICHIGAN"
                state = "MI"
            Case "MINNESOTA"
                state = "MN"
            Case "MISSISSIPPI"
                state = "MS"
            Case "MISSOURI"
                state = "MO"
            Case "MONTANA"
                state = "MT"
            Case "NEBRASKA"
                state = "NE"
            Case "NEVADA"
                state = "NV"
            Case "NEW HAMPSHIRE"
                state = "NH"
            Case "NEW JERSEY"
                state = "NJ"
            Case "NEW MEXICO"
                state = "NM"
            Case "NEW YORK"
                state = "NY"
            Case "NORTH CAROLINA"
                state = "NC"
            Case "NORTH DAKOTA"
                state = "ND"
            Case "NORTHERN MARIANA ISLANDS"
                state = "MP"
            Case "OHIO"
                state = "OH"
            Case "OKLAHOMA"
                state = "OK"
            Case "OREGON"
                state = "OR"
            Case "PALAU"
                state = "PW"
            Case "PENNSYLVANIA"
                state = "PA"
            Case "PUERTO RICO"
                state = "PR"
            Case "RHODE ISLAND"
                state = "RI"
            Case "SOUTH CAROLINA"
                state = "SC"
            Case "SOUTH DAKOTA"
                state = "SD"
            Case "STATE OF WASHINGTON"
                state = "WA"
            Case "TENNESSEE"
                state = "TN"
            Case "TEXAS"
                state = "TX"
            Case "UTAH"
                state = "UT"
            Case "VERMONT"
                state = "VT"
            Case "VIRGINIA"
                state = "VA"
            Case "VIRGIN ISLANDS"
                state = "VI"
            Case "WASHINGTON"
                state = "WA"
            Case "WEST VIRGINIA"
                state = "WV"
            Case "WISCONSIN"
                state = "WI"
            Case "WYOMING"
                state = "WY"
            Case "ARMED FORCES EUROPE"
                state = "AE"
            Case "ARMED FORCES PACIFIC"
                state = "AP"
            Case "ARMED FORCES AMERICAS"
                state = "AA"
        End Select
        GetAbbrv = state
    End Function

    Public Function GetZoneDate() As Date
        Dim tstr As String
        Dim ret As Date
        Dim fileNumber As Short

        tstr = ""
        ' This fixed date is returned when the zone matrix file is missing or its first field is
        ' not exactly 8 characters long.
        ret = DateSerial(1985, 10, 25)

        If Not System.IO.File.Exists(modUSSettings.GetUSZoneMatrixFile()) Then
            Return ret
        End If

        fileNumber = FreeFile()
        FileOpen(fileNumber, modUSSettings.GetUSZoneMatrixFile(), OpenMode.Input)
        ' Input reads only the first delimited field of the file.
        Input(fileNumber, tstr)
        FileClose(fileNumber)
        tstr = Trim(tstr)
        If Len(tstr) = 8 Then
            ' The field is read as characters 1–2 month, 3–4 day and 5–8 year. Non-numeric
            ' characters make CShort throw, and nothing here catches it.
            ret = DateSerial(CShort(Mid(tstr, 5, 4)), CShort(Mid(tstr, 1, 2)), CShort(Mid(tstr, 3, 2)))
        End If
        GetZoneDate = ret
    End Function

    Public Function GetZoneAns(ByVal zip As String, ByRef zipDestination As String) As String
        Dim zoneNum As Integer
        Dim reccnt As Integer
        Dim fileNumber As Short
        'UPGRADE_NOTE: strTemp was upgraded to strTemp_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim strTemp_Renamed As String
        Dim temp_Renamed As Integer

        ' Only the first three characters of the trimmed origin ZIP are used. The destination is
        ' used exactly as passed, with no trimming or truncation.
        zip = Microsoft.VisualBasic.Left(Trim(zip), 3)

        fileNumber = FreeFile()

        If Not System.IO.File.Exists(modUSSettings.GetUSZoneMatrixFile()) Then
            ' "!!" signals a missing matrix file. The validation failures below return localized
            ' messages instead, so callers have to tell error text apart from a two-character
            ' zone.
            Return "!!"
        End If

        If Not IsNumeric(zip) Then
            GetZoneAns = Lt("Zipcode must be numeric")
            Exit Function
        End If
        ' Origin prefixes below 5 (000–004) are rejected.
        If CShort(zip) < 5 Then
            GetZoneAns = Lt("Invalid ZipCode")
            Exit Function
        End If
        If Not IsNumeric(zipDestination) Then
            GetZoneAns = Lt("Zipcode must be numeric")
            Exit Function
        End If
        If CShort(zipDestination) < 5 Then
            GetZoneAns = Lt("Invalid ZipCode")
            Exit Function
        End If

        FileOpen(fileNumber, modUSSettings.GetUSZoneMatrixFile(), OpenMode.Binary)

        ' In binary mode FileGet takes a 1-based byte position. Each origin prefix owns a
        ' 2000-byte block, and each destination takes 2 bytes within it. Example: origin "100" and
        ' destination "200" give 200000 − 2000 + 399 = byte 198399.
        zoneNum = CInt(zip) * 2000
        temp_Renamed = CInt(zipDestination) * 2
        reccnt = zoneNum - 2000 + (temp_Renamed - 1)
        ' The fixed two-space buffer makes FileGet read exactly two bytes.
        strTemp_Renamed = Space(2)
        FileGet(fileNumber, strTemp_Renamed, reccnt)
        FileClose(fileNumber)
        ' A "0" entry only pumps the message queue. The value is still returned as is, untrimmed.
        If Trim(strTemp_Renamed) = "0" Then
            System.Windows.Forms.Application.DoEvents()
        End If
        GetZoneAns = strTemp_Renamed

    End Function

    Public Sub GetBundleMinAndMax(ByRef bundleMin As Integer, ByRef bundleMax As Integer, ByRef mailClass As String, ByRef pieceType As String, ByRef thickness As Double, ByRef weight As Double)
        Dim alt_calc As Double
        ' bundleMin is chosen by mail class, and bundleMax is chosen afterwards by piece type. A
        ' class that matches nothing leaves bundleMin at whatever the caller passed in.
        Select Case UCase(mailClass)
            Case "FIRST CLASS MAIL", "100"
                bundleMin = 10
            Case "STANDARD MAIL", "101"
                If (thickness) > 0.72 Then
                    bundleMin = 11
                Else
                    bundleMin = 10
                End If
                ' pieceType is ByRef, so for Standard Mail the caller's IRREGULARPARCEL is
                ' rewritten to PARCEL. This also makes the piece-type Select below take the PARCEL
                ' branch. The comparison is case-sensitive.
                If pieceType = "IRREGULARPARCEL" Then
                    pieceType = "PARCEL"
                End If
            Case "PERIODICALS MAIL", "102", UCase("Periodical Mail")
                bundleMin = 6
            Case "BOUND PRINTED MATTER", "103"
                If pieceType = "FLAT" Then
                    ' For Bound Printed Matter flats, 160 / weight is rounded with CInt and capped
                    ' at 10. Example: weight 20 gives 8.
                    bundleMin = CInt(160 / weight)
                    If bundleMin > 10 Then bundleMin = 10
                ElseIf pieceType = "PARCEL" Then
                    If weight < 32 Then
                        bundleMin = 10
                    Else
                        ' Floor rounds down, unlike CInt. Example: a parcel of weight 40 gives
                        ' Floor(8) = 8, and weight 50 gives 6.
                        bundleMin = modStandardUtils.Floor(320 / weight)
                    End If
                End If
        End Select

        Select Case UCase(pieceType)
            Case "LETTER", "CARD"
                ' Example: a thickness of 0.25 gives Floor(6 / 0.25) = 24 pieces.
                bundleMax = modStandardUtils.Floor(6 / thickness)
            Case "FLAT"
                If UCase(mailClass) = "BOUND PRINTED MATTER" Or UCase(mailClass) = "103" Then
                    ' Example: a Bound Printed Matter flat of weight 20 gives CInt(16) = 16.
                    bundleMax = CInt(320 / weight)
                Else
                    bundleMax = modStandardUtils.Floor(6 / thickness)
                End If
            Case "PARCEL"
                If UCase(mailClass) = "BOUND PRINTED MATTER" Or UCase(mailClass) = "103" Then
                    bundleMax = CInt(320 / weight)
                Else
                    bundleMax = modStandardUtils.Floor(6 / thickness)
                End If
        End Select

        ' Raising the maximum keeps the range non-empty for the thickness-based limits.
        If bundleMin > bundleMax Then bundleMax = bundleMin
        ' PERIODICALS and NAA_PERIODICALS have a special requirement for max bundle size  
        If UCase(mailClass) = "PERIODICALS MAIL" Or mailClass = "102" Or mailClass = "Periodical Mail" Then
            ' This cap runs after the min/max reconciliation above, so it can leave bundleMax
            ' below bundleMin. Example: weight 80 gives 4 against a periodical minimum of 6.
            alt_calc = 320 / weight
            If modStandardUtils.Floor(alt_calc) < bundleMax Then bundleMax = modStandardUtils.Floor(alt_calc)
        End If
    End Sub

    Public Function GetLabelListDrop(ByRef mailClass As Short, ByRef entryLevel As String) As String
        Dim labelListDrop As String = ""
        ' The returned names are label-list table names; L601 and L002C are also queried in
        ' ValidateDestinationFacilityZip. DSCF gives L002C for any class, while DNDC and DADC
        ' depend on the class number. Any other combination returns "".
        If entryLevel = "DNDC" Then
            If mailClass = 101 Or mailClass = 103 Then
                labelListDrop = "L601"
            End If
        ElseIf entryLevel = "DADC" Then
            If mailClass = 102 Then
                labelListDrop = "L004C"
            ElseIf mailClass = 101 Or mailClass = 103 Then
                labelListDrop = "L004B"
            End If
        ElseIf entryLevel = "DSCF" Then
            labelListDrop = "L002C"
        End If
        GetLabelListDrop = labelListDrop
    End Function

    Public Function GetMailClass(ByRef mailClass As Short) As String
        ' The names returned here are accepted back by GetMailClassNumber, so the two functions
        ' round-trip for 100–103. Any other number gives an empty string.
        Select Case mailClass
            Case 100
                Return "First Class Mail"
            Case 101
                Return "Standard Mail"
            Case 102
                Return "Periodical Mail"
            Case 103
                Return "Bound Printed Matter"
        End Select
        Return String.Empty
    End Function

    Public Function GetMailClassNumber(ByVal mailClassName As String) As Short
        ' Both sides are upper-cased, so each pair of literals is the same value, and "Marketing
        ' Mail" also maps to 101. A Nothing name throws at ToUpper.
        Select Case mailClassName.ToUpper
            Case "First Class Mail".ToUpper, "FIRST CLASS MAIL".ToUpper
                Return 100
            Case "Standard Mail".ToUpper, "STANDARD MAIL".ToUpper, "Marketing Mail".ToUpper, "MARKETING MAIL".ToUpper
                Return 101
            Case "Periodical Mail".ToUpper, "PERIODICALS MAIL".ToUpper
                Return 102
            Case "Bound Printed Matter".ToUpper, "BOUND PRINTED MATTER".ToUpper
                Return 103
        End Select

        ' Text that is not a known class name, such as a numeric string, is passed on to
        ' GetAnyShort.
        Return modStandardUtils.GetAnyShort(mailClassName)
    End Function

    Public Function ValidateDestinationFacilityZip(ByRef zip As String, ByRef FacilityType As String) As Boolean

        ' Both parameters are ByRef, so the caller's variables come back trimmed, and FacilityType
        ' comes back upper-cased too.
        FacilityType = FacilityType.Trim.ToUpper
        zip = zip.Trim()

        ' Non-numeric input is rejected before any database is opened.
        If Not IsNumeric(zip) Then Return False

        Using db As DBOLE = New DBOLE(modUSSettings.GetUSDataCurrentPath + "\pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand

            cmd.Connection = db.connection

            If FacilityType = "DBMC" Or FacilityType = "DNDC" Then
                ' DBMC and DNDC are checked by matching the first three ZIP digits against the
                ' left three characters of L601.zip.
                cmd.CommandText = "SELECT count(*) as total FROM L601 WHERE left(zip,3) = '" & Microsoft.VisualBasic.Left(zip, 3) & "'"
                Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                    ' OrElse reads the count only after a row has been read. A count below 1 means
                    ' the prefix is not present.
                    If Not rs.Read OrElse 1 > modSTDRecordSetUtils.FVI(rs, "total") Then
                        Return False
                    End If
                End Using
            End If

            If FacilityType = "SCF" Then
                ' SCF compares L002C.zip directly with the three-digit prefix.
                cmd.CommandText = "SELECT count(*) as total FROM L002C WHERE zip = '" & Microsoft.VisualBasic.Left(zip, 3) & "'"

                Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                    If Not rs.Read OrElse 1 > modSTDRecordSetUtils.FVI(rs, "total") Then
                        Return False
                    End If
                End Using
            End If

            If (FacilityType = "DDU") Then

            End If
        End Using

        ' DDU and any other facility type skip every lookup, so for them any numeric ZIP is
        ' accepted.
        Return True
    End Function

    Public Function GetPDFBackGround(ByRef db As DBOLE, ByRef reportName As String) As String
        ' Uses the caller's open connection and takes only the first matching row. Without a match
        ' the result is an empty string.
        Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT pdf FROM ReportInfo WHERE report=?", db.connection)
            cmd.Parameters.AddWithValue("@report", If(reportName, String.Empty))
            Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                If rs.Read Then
                    Return modSTDRecordSetUtils.FVS(rs, "pdf")
                End If
                Return String.Empty
            End Using
        End Using
    End Function

    Public Sub InsertIntoReportInfoTable(ByRef db As DBOLE, ByRef reportName As String, ByRef title As String, ByRef PDFBackGround As String)
        If db IsNot Nothing Then
            ' Nothing is written when db is Nothing or the ReportInfo table is missing, and the
            ' caller is not told.
            If (db.DoesTableExist("ReportInfo")) Then

                ' Deleting before inserting keeps one row per report name. The two statements run
                ' separately, so a failing insert leaves the report with no row.
                db.Execute("DELETE FROM ReportInfo WHERE report='" & Replace(reportName, "'", "''") & "'")
                ' The VALUES list is positional: report, then title, then pdf, in the table's
                ' column order. Single quotes are doubled so the values stay inside their SQL
                ' literals.
                db.Execute("INSERT INTO ReportInfo VALUES('" & Replace(reportName, "'", "''") & "','" & Replace(title, "'", "''") & "','" & Replace(PDFBackGround, "'", "''") & "')")

            End If
        End If
    End Sub

    Public Sub FindCityStateText(ByVal zipcode As String, ByRef city As String, ByRef state As String)
        Dim db As DBOLE
        Dim str As String
        Dim cmd As OleDb.OleDbCommand

        Try


            db = New DBOLE(AddDirSep(modUSSettings.GetUSDataCurrentPath) + "CityState.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            Try
                'Zip codes are always the first five (5) digits of the nine (9) digit zip code code.
                If Len(zipcode) >= 5 Then
                    ' ZIP+4 input is cut to its first five characters. Shorter input is looked up
                    ' as given.
                    zipcode = Mid(zipcode, 1, 5)
                End If
                str = "SELECT DISTINCT Prefered_City_Name as pcn, State_Abbrev as sa FROM Detail_Records WHERE Zipcode=?"
                cmd = New OleDb.OleDbCommand
                cmd.Connection = db.connection
                cmd.CommandText = str
                cmd.Parameters.AddWithValue("@Zipcode", If(zipcode, String.Empty))
                Using rs As OleDb.OleDbDataReader = cmd.ExecuteReader
                    ' Only the first distinct city/state pair is used. When nothing matches, the
                    ' localized "unknown zip" and "--" are returned.
                    If rs.Read Then
                        city = modSTDRecordSetUtils.FVS(rs, "pcn")
                        state = modSTDRecordSetUtils.FVS(rs, "sa")
                    Else
                        city = Le("unknown zip")
                        state = "--"
                    End If
                End Using
            Finally
                ' The inner Finally disposes the database even when the query throws. The outer
                ' Catch then reports the error and leaves city and state unchanged.
                If db IsNot Nothing Then db.Dispose()
            End Try

        Catch ex As Exception
            GenericException(ex, Le("IADD:2368"))
        End Try

    End Sub


    ''' <summary>
    ''' Loads the city and state for a given zipcode from the zipcode database into the text boxes
    ''' </summary>
    Public Sub FindCityState(ByVal zipcode As String, ByRef textCity As TextBox, ByRef textState As TextBox)

        ' These start empty because FindCityStateText leaves its outputs untouched on failure. The
        ' text boxes are therefore cleared rather than showing stale values.
        Dim city As String = String.Empty
        Dim state As String = String.Empty

        FindCityStateText(zipcode, city, state)

        textCity.Text = city
        textState.Text = state

    End Sub

    Public Function AbbreviateState(ByVal state As String) As String
        Dim abbrv As String = ""
        ' Unlike GetAbbrv, the input is trimmed. Codes, underscore and hyphen variants and some
        ' misspellings are also accepted. Matches are on whole strings only, so "VIRGINIA" and
        ' "VIRGIN ISLANDS" never collide. "STATE OF WASHINGTON" is not listed here and returns "".
        ' A Nothing input throws.
        Select Case state.Trim.ToUpper
            Case "ALABAMA", "AL", "ALA", "ALAB", "A_L"
                abbrv = "AL"
            Case "ALASKA", "AK", "A_K", "ALSAKA"
                abbrv = "AK"
            Case "AMERICAN SAMOA", "AS", "A_S"
                abbrv = "AS"
            Case "ARIZONA", "AZ", "ARZIONA"
                abbrv = "AZ"
            Case "ARKANSAS", "AR"
                abbrv = "AR"
            Case "CALIFORNIA", "CA", "CALI", "C_A", "CALFIONIA"
                abbrv = "CA"
            Case "COLORADO", "CO", "COL", "C_O"
                abbrv = "CO"
            Case "CONNECTICUT", "CT", "CONN"
                abbrv = "CT"
            Case "DELAWARE", "DE", "DEL", "D_E"
                abbrv = "DE"
            Case "DISTRICT OF COLUMBIA", "DC", "D_C"
                abbrv = "DC"
            Case "FEDERATED STATES OF MICRONESIA", "FM"
                abbrv = "FM"
            Case "FLORIDA", "FL", "F_L", "FLOR"
                abbrv = "FL"
            Case "GEORGIA", "GA", "GEOR", "G_A"
                abbrv = "GA"
            Case "GUAM", "GU", "G_U"
                abbrv = "GU"
            Case "HAWAII", "HI", "HAW", "H_I"
                abbrv = "HI"
            Case "IDAHO", "ID", "IDA", "I_D"
                abbrv = "ID"
            Case "ILLINOIS", "IL", "I_L"
                abbrv = "IL"
            Case "INDIANA", "IN", "I_N"
                abbrv = "IN"
            Case "IOWA", "IA", "I_A"
                abbrv = "IA"
            Case "KANSAS", "KS", "KAN"
                abbrv = "KS"
            Case "KENTUCKY", "KY", "KENUTCKY"
                abbrv = "KY"
            Case "LOUISIANA", "LA", "L_A"
                abbrv = "LA"
            Case "MAINE", "ME"
                abbrv = "ME"
            Case "MARSHALL ISLANDS", "MH", "M_H"
                abbrv = "MH"
            Case "MARYLAND", "MD"
                abbrv = "MD"
            Case "MASSACHUSETTS", "MA", "MASS"
                abbrv = "MA"
            Case "MICHIGAN", "MI", "MICH"
                abbrv = "MI"
            Case "MINNESOTA", "MN"
                abbrv = "MN"
            Case "MISSISSIPPI", "MS"
                abbrv = "MS"
            Case "MISSOURI", "MO", "M_O"
                abbrv = "MO"
            Case "MONTANA", "MT", "MONT"
                abbrv = "MT"
            Case "NEBRASKA", "NE", "NEB"
                abbrv = "NE"
            Case "NEVADA", "NV", "NEV", "NEVA"
                abbrv = "NV"
            Case "NEW HAMPSHIRE", "NH", "NEW HAMP"
                abbrv = "NH"
            Case "NEW JERSEY", "NJ", "NEW JERS"
                abbrv = "NJ"
            Case "NEW MEXICO", "NM", "NEW MEX"
                abbrv = "NM"
            Case "NEW YORK", "NY"
                abbrv = "NY"
            Case "NORTH CAROLINA", "NC", "NORTH CARO"
                abbrv = "NC"
            Case "NORTH DAKOTA", "ND", "NORTH DAT"
                abbrv = "ND"
            Case "NORTHERN MARIANA ISLANDS", "MP", "NORTHERN MAIRNA ISLANDS"
                abbrv = "MP"
            Case "OHIO", "OH", "OHI"
                abbrv = "OH"
            Case "OKLAHOMA", "OK", "OKLA"
                abbrv = "OK"
            Case "OREGON", "OR", "O_R"
                abbrv = "OR"
            Case "PALAU", "PW"
                abbrv = "PW"
            Case "PENNSYLVANIA", "PA", "P_A"
                abbrv = "PA"
            Case "PUERTO RICO", "PURETO RICO", "PR", "P_R"
                abbrv = "PR"
            Case "RHODE ISLAND", "RI", "R_I", "RHODE_ISLAND", "RHODE-ISLAND", "RHODEISLAND"
                abbrv = "RI"
            Case "SOUTH CAROLINA", "SC", "S_C", "SOUTH_CAROLINA", "SOUTH-CAROLINA", "SOUTHCAROLINA", "S CAROLINA", "S_CAROLINA", "S-CAROLINA", "SCAROLINA"
                abbrv = "SC"
            Case "SOUTH DAKOTA", "SD", "SOUTH_DAKOTA", "SOUTH-DAKOTA", "SOUTHDAKOTA"
                abbrv = "SD"
            Case "TENNESSEE", "TN", "T_N"
                abbrv = "TN"
            Case "TEXAS", "TX", "T_X"
                abbrv = "TX"
            Case "UTAH", "UT", "U_T"
                abbrv = "UT"
            Case "VERMONT", "VT", "V_T"
                abbrv = "VT"
            Case "VIRGIN ISLANDS", "VI", "VIRGIN_ISLANDS", "VIRGIN-ISLANDS", "VIRGINISLANDS", "V ISLANDS", "V_ISLANDS"
                abbrv = "VI"
            Case "VIRGINIA", "VIRGINA", "VA", "V_A", "VIGRINA"
                abbrv = "VA"
            Case "WASHINGTON", "WA", "W_A", "WASH"
                abbrv = "WA"
            Case "WEST VIRGINIA", "WV", "WEST_VIRGINIA", "WEST-VIRGINIA", "WESTVIRGINIA", "W VIRGINIA", "W-VIRGINIA", "WVIRGINIA"
                abbrv = "WV"
            Case "WISCONSIN", "WI", "W_I"
                abbrv = "WI"
            Case "WYOMING", "WY", "W_Y"
                abbrv = "WY"
            Case "AE", "ARMED FORCES EUROPE"
                abbrv = "AE"
            Case "AP", "ARMED FORCES PACIFIC"
                abbrv = "AP"
            Case "AA", "ARMED FORCES AMERICAS"
                abbrv = "AA"
        End Select
        Return abbrv
    End Function

    Public Function AddDollarSign(ByVal text As String, ByVal currentLanguage As Integer) As String
        ' Language 1 puts the localized "$" before the amount and language 2 after it. Any other
        ' value returns the text unchanged.
        If currentLanguage = 1 Then
            Return Le("$") + text
        ElseIf currentLanguage = 2 Then
            Return text + Le("$")
        Else
            Return text
        End If
    End Function

    Public Function LoadDropPoints() As HashSet(Of String)
        Dim vals As New HashSet(Of String)
        Using pave As New DBOLE(AddDirSep(modUSSettings.GetUSDataCurrentPath) & "pave.mdb", DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
            ' Grouping on code and the 5-digit ZIP gives one row per pair.
            Using dropCmd As New OleDb.OleDbCommand("SELECT code, mid(zip,1,5) as zip5 from DROP_SHIP_ADDRESS group by code, mid(zip, 1, 5)", pave.connection)
                Using rs As OleDb.OleDbDataReader = dropCmd.ExecuteReader
                    While rs.Read
                        ' Each key is the code followed directly by the ZIP. Example: code "S"
                        ' with ZIP "12345" yields "S12345".
                        Dim t3 As String = modSTDRecordSetUtils.FVS(rs, "code") & modSTDRecordSetUtils.FVS(rs, "zip5")
                        If Not vals.Contains(t3) Then vals.Add(t3)

                        If Le("D") <> modSTDRecordSetUtils.FVS(rs, "code") Then
                            ' Except for DDU entries, also add the code with only the first 3 digits of the zip5.
                            t3 = modSTDRecordSetUtils.FVS(rs, "code") + modSTDRecordSetUtils.FVS(rs, "zip5").Substring(0, 3)
                            If Not vals.Contains(t3) Then vals.Add(t3)
                        End If
                    End While
                End Using
            End Using
        End Using
        Return vals
    End Function
    Public Function IsZipcode(ByRef Distinct_Zipcode_DataTable As DataTable, zip As String) As Boolean
        ' Only exactly five characters after trimming pass. The content is not checked for digits
        ' before the filter is built.
        If String.IsNullOrWhiteSpace(zip) Then Return False
        zip = zip.Trim()
        If zip.Length <> 5 Then Return False
        Try
            ' Any exception, such as a Nothing table, a missing zip column or an apostrophe
            ' breaking the filter expression, is reported as "not a ZIP".
            Return Distinct_Zipcode_DataTable.Select("zip='" & zip & "'").Length > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts Entry Code to entry Level.
    ''' </summary>
    ''' <param name="entryCodeV">Enter Entry Code as either B, F, A, S or D. </param>
    Function EntryCodeToLevel(ByRef entryCodeV As String) As String
        ' The match is case-sensitive, and both B and F map to DNDC. The DNDC, DADC and DSCF
        ' results are the entry levels GetLabelListDrop recognizes; DDU and NONE get an empty
        ' label list from it.
        If String.IsNullOrWhiteSpace(entryCodeV) Then Return "NONE"
        Select Case entryCodeV
            Case "B", "F"
                Return "DNDC"
            Case "A"
                Return "DADC"
            Case "S"
                Return "DSCF"
            Case "D"
                Return "DDU"
            Case Else
                Return "NONE"
        End Select
    End Function
End Module
