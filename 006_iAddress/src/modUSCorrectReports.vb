' Builds the report data for a US address-correction run in temporary database tables.
' CreateUSReportTable must run before InsertIntoUSReportTable, which adds one positioned text item
' per call to the table it created. PopulateBackgroundCASSReport writes header values and USVR_
' counters from the shared USCorResults and ImpFile state. CreateValidationReport later groups
' addlist by its Valid code and reads those same USVR_ keys back from the cassreport table. It
' then stores the whole summary as one text row in ValidationReport, and its string comparisons
' are case-insensitive under Option Compare Text.
Option Compare Text

Module modUSCorrectReports

    Public Const CNSTRIGHTJUSTIFY As String = "RIGHT"
    Public Const CNSTLEFTJUSTIFY As String = "LEFT"

    ''' <summary>
    ''' Appends one positioned text item (text, justification, coordinates, font size and weight,
    ''' page, description) to tableName as a single INSERT. The column list matches the layout from
    ''' CreateUSReportTable, so the two methods must change together.
    ''' </summary>
    Public Sub InsertIntoUSReportTable(ByRef db As DBADO, ByRef tableName As String, ByRef data As String,
                                       ByRef fontJustify As String, ByRef xcor As Double, ByRef ycor As Double,
                                       ByRef FontSize As Short, ByRef FontBold As Boolean, ByRef pageNumber As Short,
                                       ByRef description As String)
        Dim sql As String

        ' Quotes in the text fields are doubled so they stay inside the SQL literals. The Double
        ' coordinates are converted to strings by Replace, and any comma decimal separator becomes
        ' a dot, so 12,5 is sent as 12.5.
        sql = " INSERT INTO " & tableName & " (Data, fontJustify, xCor,yCor,FontSize,FontBold," &
                                                "pageNumber,Description) " &
                                                " VALUES ('" & Replace(data, "'", "''") & "','" & Replace(fontJustify, "'", "''") & "', " &
                                                 Replace(xcor, ",", ".") & ", " &
                                                 Replace(ycor, ",", ".") & "," &
                                                 CStr(FontSize) & ",'" & StringBooleanToTrueFalse(FontBold) & "'," &
                                                 CStr(pageNumber) & ",'" & Replace(description, "'", "''") & "')"
        db.Execute(sql)

    End Sub


    ''' <summary>
    ''' Always starts from an empty table: any existing table of that name is dropped and then
    ''' recreated with the eight columns that InsertIntoUSReportTable fills.
    ''' </summary>
    Public Sub CreateUSReportTable(ByRef db As DBADO, ByRef tableName As String)
        Dim FileLayout As New List(Of ADOField)
        If db.DoesTableExist(tableName) Then
            db.Execute("Drop table " & tableName)
        End If

        FileLayout.Add(New ADOField("Data", 202, 255))
        FileLayout.Add(New ADOField("fontJustify", 202, 10, CNSTLEFTJUSTIFY))
        FileLayout.Add(New ADOField("xCor", 5, 0))
        FileLayout.Add(New ADOField("yCor", 5, 0))
        FileLayout.Add(New ADOField("fontSize", 3, 0, "10"))
        FileLayout.Add(New ADOField("fontBold", 202, 255, "FALSE"))
        FileLayout.Add(New ADOField("pageNumber", 3, 0, "1"))
        FileLayout.Add(New ADOField("Description", 202, 255, String.Empty))
        db.CreateTable(tableName, FileLayout)

    End Sub


    ''' <summary>
    ''' Rebuilds the ValidationReport table and writes one row of report text. The text comes from
    ''' per-code counts in addlist, coded counts from cassreport, the correction options and
    ''' TotalUSWalkSequenced. It does not return a value; if cassreport is missing it sets
    ''' CancelUSCorrection and leaves ValidationReport empty.
    ''' </summary>
    Public Sub CreateValidationReport()

        Dim sql As String
        sql = ""
        Dim rst As ADODB.Recordset = Nothing
        Dim totalBTUGroup As Integer
        Dim modifyLine As Integer
        Dim uncorrectableLine As Integer
        Dim correctLine As Integer
        Dim foreignLine As Integer
        Dim deletedLineCount As Integer

        Dim percentvalidbefore As Double
        Dim percentvalid As Double
        Dim FileLayout As List(Of ADOField)
        Dim strTextStuff As String = ""

        ' The table is dropped and recreated on every call, so the report never holds rows from an
        ' earlier run.
        If ImpFile.DbTemp.DoesTableExist("ValidationReport") Then
            ImpFile.DbTemp.Execute("Drop table ValidationReport")
        End If
        FileLayout = New List(Of ADOField) From
                    {
                        New ADOField("id", 3, 0),
                        New ADOField("Data", 203, 255, String.Empty)
                    }
        ImpFile.DbTemp.CreateTable("ValidationReport", FileLayout)

        Try

            ' One row per distinct Valid code, with CC holding how many addlist rows carry it.
            rst = ImpFile.DbTemp.OpenRecordSet("select Valid, count(Valid) as CC from addlist group by Valid")

            Do While Not rst.EOF

                ' Option Compare Text makes these comparisons case-insensitive, so "v" also counts
                ' as valid. Any code other than V, U, C or G, including null, lands in
                ' deletedLineCount. Each such group's count is added to it, so all of them are
                ' kept.
                If FVSADODB(rst.Fields("Valid")) = "V" Then
                    modifyLine = FVIADODB(rst.Fields("CC"), 0)
                ElseIf FVSADODB(rst.Fields("Valid")) = "U" Then
                    uncorrectableLine = FVIADODB(rst.Fields("CC"), 0)
                ElseIf FVSADODB(rst.Fields("Valid")) = "C" Then
                    correctLine = FVIADODB(rst.Fields("CC"), 0)
                ElseIf FVSADODB(rst.Fields("Valid")) = "G" Then
                    foreignLine = FVIADODB(rst.Fields("CC"), 0)
                Else
                    deletedLineCount = deletedLineCount + FVIADODB(rst.Fields("CC"), 0)
                End If
                rst.MoveNext()
            Loop

        Catch ex As Exception
            ' A failure is reported under its own code, and the method carries on with whatever
            ' counts were read before the error. Counts that were never reached stay at zero.
            GenericException(ex, "IADD:2750")
        Finally
            If Not rst Is Nothing Then
                rst.Close()
                rst = Nothing
            End If
        End Try

        ' Foreign (G) rows are shown in the report but left out of the denominator. Example: 30 V,
        ' 10 C, 5 U and 5 others give a total of 50, even if there are also 8 G rows.
        totalBTUGroup = modifyLine + uncorrectableLine + correctLine + deletedLineCount

        ' An empty addlist leaves every count at zero, so both percentages are set to 0 instead of
        ' dividing by zero.
        If totalBTUGroup = 0 Then
            percentvalidbefore = 0.0
            percentvalid = 0.0
        Else
            ' With the numbers above, percentvalidbefore is 100 × 30 / 50 = 60 and percentvalid is
            ' (30 + 10) × 100 / 50 = 80.
            percentvalidbefore = 100 * (modifyLine / totalBTUGroup)
            percentvalid = ((modifyLine + correctLine) * 100) / totalBTUGroup
        End If


        ' Formatting with "###.0" and parsing back rounds each value to one decimal, so 66.666…
        ' becomes 66.7.
        percentvalidbefore = CDbl(percentvalidbefore.ToString("###.0"))
        percentvalid = CDbl(percentvalid.ToString("###.0"))

        ' The coded counts depend on cassreport. Without that table the run is flagged for
        ' cancellation, and no summary row is written to the ValidationReport table created above.
        If Not ImpFile.DbTemp.DoesTableExist("cassreport") Then
            CancelUSCorrection = True

            Exit Sub

        End If


        Dim ufv As String
        Dim zip4Count As Integer
        Dim zip95Count_DPBC As Integer
        Dim zip95Count_5DIGIT As Integer
        Dim zip95Count_CR As Integer

        Dim defaultHighrise As Integer
        Dim exactHighrise As Integer
        Dim defaultRR As Integer
        Dim exactRR As Integer


        Try
            rst = ImpFile.DbTemp.OpenRecordSet("select data, description from cassreport")
            ' The EOF-and-BOF test skips the loop for an empty recordset. The description field
            ' picks which counter a row fills, and rows with a null data value are ignored.
            If Not (rst.EOF And rst.BOF) Then

                Do While Not rst.EOF

                    If Not IsDBNull(rst.Fields("data").Value) Then

                        ufv = FVSADODB(rst.Fields("description"))
                        If ufv = "USVR_ZIP4CODED" Then
                            zip4Count = FVADODB(rst.Fields("data"))
                            ' The DPBC total is taken from the USVR_ZIP4CODED row, so it always
                            ' equals zip4Count.
                            zip95Count_DPBC = FVADODB(rst.Fields("data"))

                        ElseIf ufv = "USVR_5DIGITCODED" Then
                            zip95Count_5DIGIT = FVADODB(rst.Fields("data"))
                        ElseIf ufv = "USVR_CRTCODED" Then
                            zip95Count_CR = FVADODB(rst.Fields("data"))
                        ElseIf ufv = "USVR_HIGHRISEDEFAULT" Then
                            defaultHighrise = FVADODB(rst.Fields("data"))
                        ElseIf ufv = "USVR_HIGHRISEEXACT" Then
                            exactHighrise = FVADODB(rst.Fields("data"))
                        ElseIf ufv = "USVR_RRDEFAULT" Then
                            defaultRR = FVADODB(rst.Fields("data"))
                        ElseIf ufv = "USVR_RREXACT" Then
                            exactRR = FVADODB(rst.Fields("data"))
                        End If
                    End If

                    rst.MoveNext()
                Loop
            End If
        Catch ex As Exception
            GenericException(ex, "IADD:2751")
        Finally
            If Not rst Is Nothing Then
                rst.Close()
                rst = Nothing
            End If
        End Try
        ' The option phrases are joined in a fixed order: case, then length, then line preference.
        ' Force_one_line wins over Two_line_output when both are set.
        If ImpFile.USCorrectionOptions.Upper_lower_case Then
            strTextStuff = strTextStuff & Lt("Upper Lower Case, ")
        Else
            strTextStuff = strTextStuff & Lt("Upper Case, ")
        End If

        If ImpFile.USCorrectionOptions.Lengthen_address Then
            strTextStuff = strTextStuff & Lt("Lengthen, ")
        Else
            strTextStuff = strTextStuff & Lt("Shorten, ")
        End If

        If ImpFile.USCorrectionOptions.Force_one_line Then
            strTextStuff = strTextStuff & Lt("Force 1 Line")
        ElseIf ImpFile.USCorrectionOptions.Two_line_output Then
            strTextStuff = strTextStuff & Lt("Prefer 2 Line")
        Else
            strTextStuff = strTextStuff & Lt("No Preference")
        End If

        ' Despite its name, sql here holds the report body text, with lines separated by vbCrLf.
        ' It is stored as a single value, and blank lines separate the option, validity and coding
        ' sections.
        sql = sql & Lt("Correction Options: ") &
                Trim(strTextStuff) & vbCrLf & vbCrLf &
                Lt("Corrected:     ") & correctLine & vbCrLf &
                Lt("Uncorrectable: ") & uncorrectableLine & vbCrLf &
                Lt("Valid:         ") & modifyLine & vbCrLf &
                Lt("Foreign:         ") & foreignLine & vbCrLf & vbCrLf &
                Lt("Percent Valid Before Correction:   ") & CStr(percentvalidbefore) & "%" & vbCrLf &
                Lt("Percent Valid:                     ") & CStr(percentvalid) & "%" & vbCrLf & vbCrLf &
                Lt("Total Records ZIP+4 Coded:         ") & CStr(zip4Count) & vbCrLf &
                Lt("Total DPBC Coded:                  ") & CStr(zip95Count_DPBC) & vbCrLf &
                Lt("Total Records 5-Digit Coded:       ") & CStr(zip95Count_5DIGIT) & vbCrLf &
                Lt("Total Records Carrier Route Coded: ") & CStr(zip95Count_CR) & vbCrLf &
                Lt("Total High-rise Default:           ") & CStr(defaultHighrise) & vbCrLf &
                Lt("Total High-rise Exact:             ") & CStr(exactHighrise) & vbCrLf &
                Lt("Total Rural Route Default:         ") & CStr(defaultRR) & vbCrLf &
                Lt("Total Rural Route Exact:           ") & CStr(exactRR) & vbCrLf &
                Lt("Total Walk Sequenced:              ") & CStr(TotalUSWalkSequenced) & vbCrLf
        Try


            ' Only data is supplied, and single quotes in the text are doubled so the whole report
            ' survives as one SQL string literal.
            ImpFile.DbTemp.Execute("INSERT INTO ValidationReport (data) values ('" & Replace(sql, "'", "''") & "')")
        Catch ex As Exception
            GenericException(ex, "IADD:2752")

        End Try

    End Sub

    ''' <summary>
    ''' Fills the cassreport background report and returns False only when the report does not
    ''' initialize; otherwise it returns True after all inserts. On a first pass it writes list,
    ''' processor, mailer and software header fields plus the counters. When recorrect is set it
    ''' rewrites only the twelve counter fields, passing True as the extra InsertValue argument.
    ''' </summary>
    Public Function PopulateBackgroundCASSReport(ByRef db As DBOLE, ByRef recorrect As Boolean, ByRef correctionCustomer As JSONCustomer, ByRef mainCustomer As JSONCustomer) As Boolean

        Dim strStartDate As Date = GetDateFromStandardDate(USCorResults.StrAnchorDataStart)
        Dim strEndDate As Date = GetDateFromStandardDate(USCorResults.StrAnchorDataEnd)
        Dim value As String
        Using report As New BackGroundReport(db, "cassreport", "cassreport", "cassreport", GetDateSql(ImpFile.mailingDate))
            With report
                If Not .IsInitialized() Then
                    Return False
                End If
                If Not recorrect Then
                    .InsertValue(db, "LIST_NAME", ImpFile.JOBNAME)
                    ' In this mode the company record supplies both the list-processor fields and
                    ' the mailer fields, and the same name is used for both.
                    If iAddSettings.omrMode Then

                        value = ImpFile.company.CustomerName
                        .InsertValue(db, "LIST_PROCESSOR_NAME", value)
                        .InsertValue(db, "LIST_PROCESSOR_ADDRESS", ImpFile.company.Address)
                        .InsertValue(db, "LIST_PROCESSOR_ADDRESS2", ImpFile.company.City & " " & ImpFile.company.ProvState & "  " & ImpFile.company.PCZip)

                        .InsertValue(db, "MAILER_NAME", value)
                        .InsertValue(db, "MAILER_ADDRESS", ImpFile.company.Address)
                        .InsertValue(db, "MAILER_ADDRESS2", ImpFile.company.City & " " & ImpFile.company.ProvState & "  " & ImpFile.company.PCZip)
                    Else
                        ' When no main customer is passed, a Customer built from "0" supplies the
                        ' list-processor name and address.
                        If mainCustomer Is Nothing Then
                            Dim lcustomer As Customer = New Customer("0")
                            Dim cstmrName As String = lcustomer.CustomerName
                            .InsertValue(db, "LIST_PROCESSOR_NAME", lcustomer.CustomerName)
                            .InsertValue(db, "LIST_PROCESSOR_ADDRESS", lcustomer.Address)
                            .InsertValue(db, "LIST_PROCESSOR_ADDRESS2", lcustomer.City & " " & lcustomer.ProvState & "  " & lcustomer.PCZip)
                        Else
                            Dim cstmrName As String = mainCustomer.customername
                            .InsertValue(db, "LIST_PROCESSOR_NAME", mainCustomer.customername)
                            .InsertValue(db, "LIST_PROCESSOR_ADDRESS", mainCustomer.address)
                            .InsertValue(db, "LIST_PROCESSOR_ADDRESS2", mainCustomer.city & " " & mainCustomer.prov & "  " & mainCustomer.pc)
                        End If
                        ' The correction customer takes priority for the mailer fields, with
                        ' ImpFile.company as the fallback. If both are Nothing, no mailer fields
                        ' are written. In this path the city, state and ZIP are folded into
                        ' MAILER_ADDRESS and no MAILER_ADDRESS2 is written.
                        If correctionCustomer IsNot Nothing Then
                            .InsertValue(db, "MAILER_NAME", correctionCustomer.customername)
                            .InsertValue(db, "MAILER_ADDRESS", correctionCustomer.address & ", " & correctionCustomer.city &
                             Space(1) & correctionCustomer.prov & Space(2) & correctionCustomer.pc, False)
                        ElseIf Not ImpFile.company Is Nothing Then
                            .InsertValue(db, "MAILER_NAME", ImpFile.company.CustomerName)
                            .InsertValue(db, "MAILER_ADDRESS", ImpFile.company.Address & ", " & ImpFile.company.City & " " & ImpFile.company.ProvState & "  " & ImpFile.company.PCZip)
                        End If
                    End If

                    .InsertValue(db, "CASS_COMPANY_NAME_1", Le("Northwind Data Corp."))
                    .InsertValue(db, "CASS_COMPANY_NAME_2", Le("Northwind Data Corp."))
                    If DEV_US_CORRECTION_CYCLE = "O" Then
                        .InsertValue(db, "CASS_SOFTWARE_NAME_1", "iAddress 05.00.00.O")
                        .InsertValue(db, "CASS_SOFTWARE_NAME_2", "iAddress 05.00.00.O")
                    Else
                        .InsertValue(db, "CASS_SOFTWARE_NAME_1", "iAddress 05.00.00.O")
                        .InsertValue(db, "CASS_SOFTWARE_NAME_2", "iAddress 05.00.00.O")
                    End If

                    .InsertValue(db, "CONFIGURATION_1", "STD")
                    .InsertValue(db, "CONFIGURATION_2", "STD")
                    .InsertValue(db, "USVR_ZIP4CODED", CStr(USCorResults.Zip4Count))
                    .InsertValue(db, "USVR_ELOTCODED", CStr(USCorResults.ELotCount))
                    .InsertValue(db, "USVR_5DIGITCODED", CStr(USCorResults.FiveDigitZipCount))
                    .InsertValue(db, "USVR_CRTCODED", CStr(USCorResults.CRRTCount))
                    .InsertValue(db, "USVR_HIGHRISEDEFAULT", CStr(USCorResults.HighriseDefaultCount))
                    .InsertValue(db, "USVR_HIGHRISEEXACT", CStr(USCorResults.HighriseExactCount))
                    .InsertValue(db, "USVR_RRDEFAULT", CStr(USCorResults.RuralDefaultCount))
                    .InsertValue(db, "USVR_RREXACT", CStr(USCorResults.RuralExactCount))

                    .InsertValue(db, "USVR_LACS", CStr(USCorResults.LacsCount))
                    .InsertValue(db, "USVR_EWS", CStr(USCorResults.EwsRejectCount))
                    .InsertValue(db, "USVR_SUITE", CStr(USCorResults.SuiteCount))
                    .InsertValue(db, "TOTAL_RECORDS_SUBMITTED", CStr(USCorrectionRecordCount))
                    ' Every FROM date is the processing day (Now).
                    .InsertValue(db, "USVR_ZIP4FROM", Now.ToString("MMM d yyyy"))
                    ' The ZIP+4, carrier route and eLOT TO dates use the last day of the anchor
                    ' end month, so an end date in a 30-day month always becomes day 30 of that
                    ' month. The 5-digit TO date is instead the end date plus 179 days.
                    .InsertValue(db, "USVR_ZIP4TO", strEndDate.ToString("MMM ") & Date.DaysInMonth(strEndDate.Year, strEndDate.Month) & strEndDate.ToString(" yyyy"))
                    .InsertValue(db, "USVR_5DIGITFROM", Now.ToString("MMM d yyyy"))
                    .InsertValue(db, "USVR_5DIGITO", strEndDate.AddDays(179).ToString("MMM d yyyy"))
                    .InsertValue(db, "USVR_CRTFROM", Now.ToString("MMM d yyyy"))
                    .InsertValue(db, "USVR_CRTTO", strEndDate.ToString("MMM ") & Date.DaysInMonth(strEndDate.Year, strEndDate.Month) & strEndDate.ToString(" yyyy"))
                    .InsertValue(db, "USVR_ELOTFROM", Now.ToString("MMM d yyyy"))
                    .InsertValue(db, "USVR_ELOTTO", strEndDate.ToString("MMM ") & Date.DaysInMonth(strEndDate.Year, strEndDate.Month) & strEndDate.ToString(" yyyy"))
                    .InsertValue(db, "MASTER_FILE_PROCESS_DATE", Now.ToString("MMM d yyyy"))
                    .InsertValue(db, "ZIP4_DATABASE_DATE", USCorResults.StrAnchorDataStart)
                    .InsertValue(db, "ELOT_PROCESS_DATE", Now.ToString("MMM d yyyy"))
                    .InsertValue(db, "ELOT_DATABASE_DATE", USCorResults.StrAnchorDataStart)
                    .InsertValue(db, "NUMBER_OF_LISTS", "1")
                Else
                    ' Only the counters are replaced on a recorrection, so the header fields from
                    ' the first pass stay as they were.
                    .InsertValue(db, "USVR_ZIP4CODED", CStr(USCorResults.Zip4Count), True)
                    .InsertValue(db, "USVR_ELOTCODED", CStr(USCorResults.ELotCount), True)
                    .InsertValue(db, "USVR_5DIGITCODED", CStr(USCorResults.FiveDigitZipCount), True)
                    .InsertValue(db, "USVR_CRTCODED", CStr(USCorResults.CRRTCount), True)
                    .InsertValue(db, "USVR_HIGHRISEDEFAULT", CStr(USCorResults.HighriseDefaultCount), True)
                    .InsertValue(db, "USVR_HIGHRISEEXACT", CStr(USCorResults.HighriseExactCount), True)
                    .InsertValue(db, "USVR_RRDEFAULT", CStr(USCorResults.RuralDefaultCount), True)
                    .InsertValue(db, "USVR_RREXACT", CStr(USCorResults.RuralExactCount), True)
                    .InsertValue(db, "USVR_LACS", CStr(USCorResults.LacsCount), True)
                    .InsertValue(db, "USVR_EWS", CStr(USCorResults.EwsRejectCount), True)
                    .InsertValue(db, "USVR_SUITE", CStr(USCorResults.SuiteCount), True)
                    .InsertValue(db, "TOTAL_RECORDS_SUBMITTED", CStr(USCorrectionRecordCount), True)
                End If
            End With
        End Using

        Return True

    End Function


End Module
