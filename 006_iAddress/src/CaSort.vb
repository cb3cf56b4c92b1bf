' Checks a sort request, runs an external sorting engine over the address list in the work
' database, writes the engine's results back, and then builds mailing plan files, reports and
' barcodes. DoSort is the entry point. It runs its checks in a fixed order, calls DoExecute, and
' then sets shared ImpFile state (DMD dates, audit code, the uncoded flag and the time-committed
' option) that the report and plan steps after it read. DoExecute gives the CanlcpCLI engine a
' table of rows and an XML form of the sort details on a background task, polls it for progress,
' and merges the tables and text file it returns back into the database. DoExecuteOriginal makes
' the same round trip through a fixed-width input file and a file of SQL statements, and
' ValidateOfficeOutlet asks the same engine whether an office of deposit exists. Option Compare
' Text makes every = and <> string comparison in this file case-insensitive, so column names and
' extensions match in any case.
Option Compare Text

Imports System.IO

''' <summary>
''' Declares no fields. Each method works only through its parameters, the shared ImpFile object and
''' the work database named by ImpFile.WorkName.
''' </summary>
Class CASort

    ''' <summary>
    ''' Returns the message of the first check that fails. Otherwise it returns the result of the
    ''' last step that ran: DoExecute, the reports, or the barcode step. sortDetails is passed
    ''' ByRef, so the changes made here to timeCommitted, MailingPlanFile and mailingPlanID are seen
    ''' by the caller.
    ''' </summary>
    Public Function DoSort(ByRef sortDetails As CASortDetails, ByRef progBar As ProgressBar, ByRef progTitle As Label) As String
        Dim timeCommittedMsgKind As MessageType
        Dim details As CASortReports
        Dim ext As String

        ' Test for an out of date SERP version - Should no longer be needed with correct file installation process
        If modCustom.C.SERPExpiryDate.CompareTo(modStandardUtils.GetAnyDate(sortDetails.mailingDate)) < 0 Then
            ' A CompareTo result below zero means the expiry date is earlier than the mailing
            ' date, so the sort stops before any database work.
            Return modInternationalization.Lt("The mailing date exceeds the SERP expiration date for this version of the software.") & vbCrLf & _
                   modInternationalization.Lt("Please make sure you are using the latest version of the software.")
        End If

        ' Test for valid Canada Post customer number, should be a 7 digit string
        If sortDetails.CPCCustomerNumber.Length <> 7 Then
            ' Only the length is checked, so any seven characters pass this test.
            Return modInternationalization.Lt("The Canada Post Customer Number is not the correct length.") & " " & sortDetails.CPCCustomerNumber _
                   & " " & modInternationalization.Lt("is not") & " " & CStr(7) & " " & modInternationalization.Lt("characters long.")
        End If

        ' Variable thickness
        If sortDetails.variableThickness Then
            ' Two queries run against addlist. First, the column maxima must exist and fall within
            ' the limits for the mail type. Second, no row may lack a weight or a thickness. MAX
            ' skips nulls, so a column that is only partly empty passes the first query and is
            ' caught by the null count.
            Try
                Using database As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                    ' Check if CA_WEIGHT max is within limits
                    Using dataCommand As New OleDb.OleDbCommand("select max(CA_WEIGHT_G) as pw, max(CA_THICKNESS_MM) as pt FROM addlist", database.connection)
                        Using dataReader As OleDb.OleDbDataReader = dataCommand.ExecuteReader
                            ' An aggregate query without GROUP BY returns exactly one row, so this
                            ' loop body runs once.
                            While dataReader.Read
                                ' Ensure weight and thickness are not blank
                                If String.IsNullOrWhiteSpace(dataReader.GetValue(0).ToString) Or _
                                   String.IsNullOrWhiteSpace(dataReader.GetValue(1).ToString) Then
                                    Return modInternationalization.Lt("Piece Thickness or Piece Weight fields were not mapped. Unable to perform variable thickness sort.")
                                End If

                                Dim CA_WEIGHT_G = CDbl(dataReader.GetValue(0).ToString)
                                ' The validators return an empty string when the value is within
                                ' limits, and return a message otherwise. That message is appended
                                ' to the error text below.
                                Dim validWeight = modMailSpecifications.IsValidWeight(CA_WEIGHT_G, sortDetails.mailType, modCASortUtils.getStringMailSize(CInt(sortDetails.mailType), sortDetails.mailSize, True))
                                Dim CA_THICKNESS_MM = CDbl(dataReader.GetValue(1).ToString)
                                Dim validThickness = modMailSpecifications.IsValidThickness(CA_THICKNESS_MM, sortDetails.mailType, modCASortUtils.getStringMailSize(CInt(sortDetails.mailType), sortDetails.mailSize, True))

                                ' Only the maximum is tested, because a maximum within the limit
                                ' means every piece is within it.
                                If "" <> validWeight Then
                                    Return modInternationalization.Lt("Piece weight for this variable weight and thickness sort is larger than the weight maximum.") & vbNewLine & validWeight
                                End If
                                If "" <> validThickness Then
                                    Return modInternationalization.Lt("Piece thickness for this variable weight and thickness sort is larger than the thickness maximum.") & vbNewLine & validThickness
                                End If
                            End While
                        End Using
                    End Using

                    ' Check if weight and thickness fields are null
                    Using dataCommand As New OleDb.OleDbCommand("SELECT count(*) FROM addlist where CA_WEIGHT_G is null OR CA_THICKNESS_MM is null", database.connection)
                        Using dataReader As OleDb.OleDbDataReader = dataCommand.ExecuteReader
                            ' For example, if three rows have a null weight, the count is 3 and
                            ' the sort is refused.
                            If dataReader.Read AndAlso Convert.ToInt32(dataReader.GetValue(0).ToString) > 0 Then
                                Return modInternationalization.Lt("The weight or thickness column was either not mapped or has empty values. Cannot perform a variable weight/thickness sort.")
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As Exception
                ' Any database or conversion failure is returned as the message text, for example
                ' a weight value that CDbl cannot read.
                Return ex.Message
            End Try
        End If

        ' Test for incorrect mailType for sort type
        If 1 = sortDetails.mailType _
            Or 5 = sortDetails.mailType _
            Or 10 = sortDetails.mailType Then
            ' These mail type codes are refused before any sorting is done.
            Return modInternationalization.Lt("The mail type specified is invalid")
        End If

        Dim errorMessage As String
        Dim result As String
        If modCASortUtils.isMachineable(CInt(sortDetails.mailType)) Then
            ' A machineable sort cannot continue without a site number for the office of deposit.
            If "" = sortDetails.SiteNumberOfDeposit Then
                Return modInternationalization.Lt("Machineable sort requires an office of deposit site number. " &
                                                  "Please verify that the office of deposit selected is correct.")
            End If

            ' The engine lookup is skipped when the caller has already accepted an unverified
            ' office. When the lookup fails, the question text is returned as the result, which
            ' ends the sort here.
            If Not sortDetails.UseUnverifiedOfficeOfDeposit _
            And Not ValidateOfficeOutlet(sortDetails.CityOfDeposit,
                                         sortDetails.ProvinceOfDeposit,
                                         sortDetails.PCOfDeposit,
                                         sortDetails.SiteNumberOfDeposit,
                                         sortDetails.mailingDate) Then
                errorMessage = "The office of deposit doesn't exist based on the postal code and site number provided. Would you like to continue with this office of deposit?"
                Return modInternationalization.Lt(errorMessage)
            End If
        End If

        ' Do Execute and sort the records
        result = DoExecute(sortDetails, progBar, progTitle)

        ' DoExecute returns empty text on success. Any other text is an error, and the steps below
        ' are skipped because they depend on the ListOrder and BagBun values that the sort writes.
        If Not (String.IsNullOrWhiteSpace(result)) Then
            ' Return execute error
            Return result
        End If

        ' Stored on ImpFile so that the report and plan steps can read these values.
        ImpFile.sortCustomText = sortDetails.CustomText
        ImpFile.sortCustomerReference = sortDetails.customerReference
        If sortDetails.mailingPlanID = 7 Then
            ' Need to number 0 before 7 if selected.
            sortDetails.mailingPlanID = "0" & sortDetails.mailingPlanID
        End If
        ' Copied after the padding step above, so ImpFile gets the padded plan ID.
        ImpFile.CASortOptions.mailingPlanID = sortDetails.mailingPlanID
        ' Without restructure, the DMD validity window and audit code come from the mailing date.
        ' With restructure, they come from the second DMD start and end dates, and the audit code
        ' is taken from the end date. The restructure flag is copied to CASortOptions only in the
        ' restructure branch.
        If Not sortDetails.Restructure Then
            ImpFile.dmdValidFrom = DMDSDate(ImpFile.mailingDate)
            ImpFile.dmdValidTo = DMDEDate(ImpFile.mailingDate)
            ImpFile.dmdAuditCode = DMDDMACcode(ImpFile.mailingDate, sortDetails.Restructure)
        Else
            ImpFile.CASortOptions.restructure = sortDetails.Restructure
            ImpFile.dmdValidFrom = DMDStartDate2asDate()
            ImpFile.dmdValidTo = DMDEndDate2asDate()
            ImpFile.dmdAuditCode = DMDDMACcode(ImpFile.dmdValidTo, sortDetails.Restructure)
        End If

        ' An empty audit code means no DMD period matched, so the sort stops before any plan or
        ' report is produced.
        If "" = ImpFile.dmdAuditCode Then
            Return modInternationalization.Lt("The DMD Audit Code has not been set correctly.  Your Mailing date is not valid, or your data is invalid.")
        End If

        ImpFile.allUncoded = False
        Dim uncoded As Boolean = False
        Using database As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")

            ' The outer count is the rows with no ListOrder or an empty BagBun, and the subquery
            ' gives the total row count. If they are equal, nothing was coded. For example, 500 of
            ' 500 sets the flag, 120 of 500 does not, and an empty table gives 0 and 0, which also
            ' sets it.
            Using dataCommand As New OleDb.OleDbCommand("SELECT COUNT(*) AS uncoded, (SELECT COUNT(*) AS total FROM addlist) AS total FROM addlist WHERE ListOrder IS NULL OR BagBun=''", database.connection)

                Using dataReader As OleDb.OleDbDataReader = dataCommand.ExecuteReader

                    ' The two counts are compared as strings with Equals.
                    If dataReader.Read AndAlso dataReader.GetValue(0).ToString.Equals(dataReader.GetValue(1).ToString) Then

                        uncoded = True

                    End If

                End Using

            End Using

        End Using

        ImpFile.allUncoded = uncoded

        ' Time-committed is only considered when it was requested and the mail type is not 12.
        ' Only types 2 and 7 can keep it after this block.
        If (sortDetails.timeCommitted) AndAlso 12 <> sortDetails.mailType Then
            If (sortDetails.mailType = 2 Or sortDetails.mailType = 7) Then
                Dim toAll As Integer = 0
                Dim contained As Integer = 0
                Try
                    Using database As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                        ' toAll sums four counters from the save table. The second query below
                        ' sums the same four counters plus three group counters to give contained.
                        Using dataCommand As New OleDb.OleDbCommand("SELECT value From save WHERE  Save.Idx in ('UrbanDMDCnt','RuralRRCnt','RuralDFCnt','UrbanDFCnt')", database.connection)
                            Using dataReader As OleDb.OleDbDataReader = dataCommand.ExecuteReader
                                While dataReader.Read
                                    toAll = toAll + Convert.ToInt32(dataReader.GetValue(0).ToString)
                                End While
                            End Using
                        End Using
                        Using datacommand As New OleDb.OleDbCommand("SELECT value From save WHERE  Save.Idx in ('UrbanDMDCnt','RuralRRCnt','RuralDFCnt','UrbanDFCnt','GroupDCFCnt','GroupFCPCnt','GroupResidueCnt')", database.connection)
                            Using datareader As OleDb.OleDbDataReader = datacommand.ExecuteReader
                                While datareader.Read
                                    contained = contained + Convert.ToInt32(datareader.GetValue(0).ToString)
                                End While
                            End Using
                        End Using
                    End Using
                Catch ex As Exception
                    Return ex.Message
                End Try

                ' A zero total means no piece was sorted. This check also prevents division by
                ' zero in the ratio below.
                If contained = 0 Then
                    Return modInternationalization.Lt("No pieces sorted")
                End If

                ' VB's / operator gives a Double, so the ratio is not truncated. For example,
                ' toAll 300 and contained 1000 gives 0.3, which disables time-committed, while 400
                ' and 1000 gives exactly 0.4, which keeps it.
                If ((toAll / contained) < 0.4) Then
                    sortDetails.timeCommitted = False
                    ImpFile.CASortOptions.timeCommitted = False
                    timeCommittedMsgKind = MessageType.mtWarningOKOnly
                    ' In quiet mode, unless the caller opted in with timeCommittedIfEligible, the
                    ' notice is raised as fatal instead of as a warning.
                    If (modStartUp.iAddSettings.quietMode And Not sortDetails.timeCommittedIfEligible) Then
                        timeCommittedMsgKind = MessageType.mtFatal
                    End If
                    modIAddressMessage.IAddressMessage(Nothing, timeCommittedMsgKind,
                                                        modInternationalization.Lt("The mailing does not qualify for time-committed.") & Environment.NewLine &
                                                        modInternationalization.Lt("To qualify, 40% of the mailing must be bundled to Delivery Facility.") & Environment.NewLine &
                                                        Environment.NewLine &
                                                        "http://www.canadapost.ca/tools/pg/customerguides/Advance_CGpubmail-e.pdf",
                                                        "Time-committed disabled")
                End If
            Else
                ' Every other mail type loses time-committed here without any message.
                sortDetails.timeCommitted = False
                ImpFile.CASortOptions.timeCommitted = False
            End If
        End If


        details = New CASortReports
        Select Case sortDetails.mailType
            ' These types always get a mailing plan file, which is zipped when no file name was
            ' given.
            Case 1, 2, 7, 15, 17
                Dim mailingPlanFileExt As String

                If "" = Trim(sortDetails.MailingPlanFile) Then
                    CreateMailingPlanFile(sortDetails, True, progBar, progTitle)
                Else
                    ' An unknown extension is replaced by .zip. For example, "plan.dat" gives
                    ' ".dat" and becomes "plan.zip", which is zipped. "plan.XML" is lower-cased to
                    ' ".xml", is kept, and is written unzipped.
                    mailingPlanFileExt = LCase(StripButExtension(sortDetails.MailingPlanFile))
                    If ".zip" <> mailingPlanFileExt And ".xml" <> mailingPlanFileExt Then
                        mailingPlanFileExt = ".zip"
                        sortDetails.MailingPlanFile = StripExtension(sortDetails.MailingPlanFile) & mailingPlanFileExt
                    End If
                    CreateMailingPlanFile(sortDetails, mailingPlanFileExt.Equals(".zip"), progBar, progTitle)
                End If

                result = details.DoCAReports(sortDetails, progBar, progTitle)
            Case 11, 12, 13, 18
                ' Machineable types only get a plan file when a name was given, and here the other
                ' accepted extension is .txt.
                If "" <> Trim(sortDetails.MailingPlanFile) Then
                    ext = LCase(StripButExtension(sortDetails.MailingPlanFile))
                    If ".zip" <> ext And ".txt" <> ext Then
                        ext = ".zip"
                        sortDetails.MailingPlanFile = StripExtension(sortDetails.MailingPlanFile) & ext
                    End If
                    CreateMachineableMailingPlanFile(sortDetails, ext.Equals(".zip"))
                End If
                result = details.DoCAReports(sortDetails, progBar, progTitle)
        End Select

        ' The barcode step's return value replaces the result from DoCAReports for these types.
        If sortDetails.mailType = 11 Or
           sortDetails.mailType = 12 Or
           sortDetails.mailType = 13 Or
           sortDetails.mailType = 18 Then
            result = AddCAMachineableBarcode(sortDetails.CPCCustomerNumber, ImpFile.WorkName, sortDetails.mailingPlanID)
        End If

        ' The export runs only when a target is named, and it runs after the reports and barcodes.
        If sortDetails.CAExportAllLabelsToMDB <> "" Then
            doExportAllLabelsToMDB(sortDetails.CAExportAllLabelsToMDB)
        End If

        Return result

    End Function

    ''' <summary>
    ''' Reads the selected addlist rows into a DataTable and records each column's position in
    ''' sortDetails. It runs the engine on that table together with the XML details, then rebuilds
    ''' BUNDLE, BAG and PALLET from the tables the engine fills and copies the per-row results from
    ''' its text file back into addlist. It returns empty text on success or an exception summary on
    ''' failure.
    ''' </summary>
    Private Function DoExecute(ByVal sortDetails As CASortDetails, ByRef progBar As ProgressBar, ByRef progTitle As Label) As String

        Dim s As Stopwatch
        Dim soverall As Stopwatch = Stopwatch.StartNew
        Dim ssql As Stopwatch = Stopwatch.StartNew
        Dim ssort As Stopwatch
        Dim swrite As Stopwatch

        Dim returnValue As String = ""
        Dim D As Boolean = False
        ' The progress controls are only updated when both are supplied, and D records whether
        ' they were.
        If (Not progBar Is Nothing And Not progTitle Is Nothing) Then
            D = True
            progBar.Value = 0
            progTitle.Text = "'"
            progBar.Visible = True
            progTitle.Visible = True
        End If
        s = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The result file is named before ToXml is called, so the engine receives the name.
            ' The file is listed for later deletion and is read back as comma-delimited text
            ' further down.
            sortDetails.AddlistResultFile = sortDetails.PJFFile + ".txt"
            FilesToBeDeleted.Add(sortDetails.AddlistResultFile)
            Dim cmo As New CanlcpCLI.Canlcp

            Dim ds As DataTable

            ' The database is opened exclusively. The old result tables are dropped so that the
            ' CREATE TABLE statements below do not collide with them.
            Using work As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
                work.DropTable("ADDLISTMP")
                work.DropTable("BUNDLE")
                work.DropTable("BAG")
                work.DropTable("PALLET")
                ' The fourth character of iAddStatus marks questionable rows. With both exclusions
                ' on, the clause becomes "where PC is not null AND ( mid(iAddStatus,4,1)<>'Q' or
                ' iAddStatus is null)  AND VALID <> 'U'".
                Dim whereClause As String = "where PC is not null"
                If Not sortDetails.IncludeQuestionable Then
                    whereClause = whereClause + " AND ( mid(iAddStatus,4,1)<>'Q' or iAddStatus is null) "
                End If
                If Not sortDetails.IncludeUncorrectable Then
                    whereClause = whereClause + " AND VALID <> 'U'"
                End If
                ' The rows are ordered by address parts with iAddressID as the final key, so the
                ' engine always receives them in the same order.
                ds = work.GetDataTable("select iaddressid, CA_WEIGHT_G, CA_THICKNESS_MM, PC," + _
            " BAGBUN, BUNTYPE, DMC, ListOrder, PALLET, BUN, BAG, BREAKS, OEL, PRICE, SORTEDID " + _
            "FROM addlist " + whereClause + " order by rrnumber, poboxnumber, streetname, streettype, streetdir, streetnumber, suite, iAddressID")
                s.Stop()
                ssort = System.Diagnostics.Stopwatch.StartNew()


                ' The engine fills these tables by position. The column counts (19 for bundles, 22
                ' for trays, 21 for pallets) must match the CREATE TABLE statements below, because
                ' the inserts give no column names.
                Dim saveTable As New System.Data.DataTable("SAVE")
                saveTable.Columns.Add("SAVE", System.Type.GetType("System.String"))
                saveTable.Columns.Add("Value", System.Type.GetType("System.String"))
                Dim palletTable As New System.Data.DataTable("PALLET")
                Dim trayTable As New System.Data.DataTable("TRAY")
                Dim bundleTable As New System.Data.DataTable("BUNDLE")

                Dim I As Integer

                For I = 1 To 19
                    bundleTable.Columns.Add("F" + I.ToString, System.Type.GetType("System.String"))
                Next

                For I = 1 To 22
                    trayTable.Columns.Add("F" + I.ToString, System.Type.GetType("System.String"))
                Next

                For I = 1 To 21
                    palletTable.Columns.Add("F" + I.ToString, System.Type.GetType("System.String"))
                Next

                ' The positions are stored in sortDetails before ToXml is called, so the engine
                ' knows where each field sits in ds. Option Compare Text lets "iaddressid" match
                ' the column name in any case.
                For I = 0 To ds.Columns.Count - 1
                    Dim colname As String = ds.Columns(I).ColumnName
                    If (colname = "iaddressid") Then
                        sortDetails.columniaddressid = I
                    ElseIf (colname = "CA_WEIGHT_G") Then
                        sortDetails.columnWeight = I
                    ElseIf (colname = "CA_THICKNESS_MM") Then
                        sortDetails.columnThickness = I
                    ElseIf (colname = "PC") Then
                        sortDetails.columnPC = I
                    ElseIf (colname = "BAGBUN") Then
                        sortDetails.columnBagBun = I
                    ElseIf (colname = "BUNTYPE") Then
                        sortDetails.columnBunType = I
                    ElseIf (colname = "DMC") Then
                        sortDetails.columnDMC = I
                    ElseIf (colname = "ListOrder") Then
                        sortDetails.columnListOrder = I
                    ElseIf (colname = "PALLET") Then
                        sortDetails.columnOrderedPallet = I
                    ElseIf (colname = "BUN") Then
                        sortDetails.columnOrderedBundle = I
                    ElseIf (colname = "BAG") Then
                        sortDetails.columnOrderedContainer = I
                    ElseIf (colname = "BREAKS") Then
                        sortDetails.columnBreak = I
                    ElseIf (colname = "OEL") Then
                        sortDetails.columnOEL = I
                    ElseIf (colname = "PRICE") Then
                        sortDetails.columnPiecePrice = I
                    ElseIf (colname = "SORTEDID") Then
                        sortDetails.columnMechanized = I
                    End If
                Next




                ' Serialized after the column positions are set. The lambda captures this string.
                Dim xmlString As String = sortDetails.ToXml
                ' The engine runs on a thread-pool task so that this thread can refresh the
                ' progress display. returnValue is assigned by the task when the engine finishes.
                Dim t As Task = Task.Run(Sub() returnValue = cmo.doExecute(xmlString, ds, saveTable, palletTable, trayTable, bundleTable))

                Try
                    While Not t.IsCompleted

                        ' Wait with a timeout returns after 1.5 seconds if the task is still
                        ' running. It throws AggregateException if the task faulted, and the Catch
                        ' below handles that.
                        t.Wait(1500)
                        If D Then
                            progTitle.Text = cmo.statusText
                            progBar.Value = Convert.ToInt32(cmo.statusPercentage)
                            progTitle.Update()
                        End If
                    End While
                Catch ex As AggregateException

                    ' Each inner exception adds its type name and message. The task status is
                    ' appended last.
                    For Each Exception As System.Exception In ex.InnerExceptions
                        returnValue &= "Exception messages:" + Exception.GetType().Name _
                        + " : " + Exception.Message + Environment.NewLine
                    Next
                    returnValue &= "Task status: " + CStr(t.Status)
                Finally
                    ' The progress display is reset whether or not the engine failed.
                    If D Then
                        progBar.Value = 0
                        progTitle.Text = "'"
                    End If
                End Try

                If Not String.IsNullOrWhiteSpace(returnValue) Then
                    ' Return execute error
                    Return returnValue
                End If

                ssort.Stop()
                swrite = System.Diagnostics.Stopwatch.StartNew()

                ' Each SAVE row is a name and value pair, and SaveFieldGeneric stores it through
                ' the open work connection.
                For Each row As System.Data.DataRow In saveTable.Rows
                    modiAddressSave.SaveFieldGeneric(row.Item(0).ToString, row.Item(1).ToString, work)
                Next

                Dim valueString As String = ""

                work.Execute("create table BUNDLE(MONOPAL int, CONTAIN int, bundle int, unique_bundle int PRIMARY KEY, [count] int, THICKNESS double, BUNTYPE varchar(10), WALK varchar(4), PC varchar(6), CITY varchar(60), PROV varchar(2), DFN varchar(28), RATE_CODE char(1), SERV_DESCRIPT varchar(5), SERVICE_OPTION varchar(60), LINE1 varchar(60), LINE2 varchar(60), BAGBUN varchar(60), restructure int)")

                For Each row As System.Data.DataRow In bundleTable.Rows
                    For J As Integer = 0 To bundleTable.Columns.Count - 1
                        If J = 0 Then
                            ' Each row becomes one quoted tuple with apostrophes doubled. For
                            ' example, the values a, O'Neil and 3 give ('a','O''Neil','3'). Every
                            ' value is sent as quoted text.
                            valueString += "('" + row.Item(J).ToString.Replace("'", "''")
                        ElseIf J = bundleTable.Columns.Count - 1 Then
                            valueString += "','" + row.Item(J).ToString.Replace("'", "''") + "')"
                        Else
                            valueString += "','" + row.Item(J).ToString.Replace("'", "''")
                        End If
                    Next

                    ' One INSERT statement runs for each row, and valueString is cleared before
                    ' the next row.
                    work.Execute("insert into BUNDLE values " + valueString + ";")
                    valueString = ""
                Next

                ' Tray rows from the engine are stored in BAG, in the same column order as
                ' trayTable's F1 to F22.
                work.Execute("create table BAG (CONTAIN int, MONOPAL int, FieldType varchar(10), PROV varchar(20), PC varchar(6)," & vbTab & "line1 varchar(60), line2 varchar(60), line3 varchar(60), TotalBundle int, TotalPieces int, TotalWeight double,percentFull double, Mailing int, DepositDate date, Sequence int, BARCODE varchar(29),ServiceOptionEN varchar(60), ServiceOptionFR varchar(60), DEPOTPC varchar(6), BARCODE2D varchar(64), FIRSTPC varchar(6), LASTPC varchar(6))")
                For Each row As System.Data.DataRow In trayTable.Rows
                    For J As Integer = 0 To trayTable.Columns.Count - 1
                        If J = 0 Then
                            valueString += "('" + row.Item(J).ToString.Replace("'", "''")
                        ElseIf J = trayTable.Columns.Count - 1 Then
                            valueString += "','" + row.Item(J).ToString.Replace("'", "''") + "')"
                        Else
                            valueString += "','" + row.Item(J).ToString.Replace("'", "''")
                        End If
                    Next

                    work.Execute("insert into BAG values " + valueString + ";")
                    valueString = ""
                Next

                ' Pallet rows are stored positionally, in the same order as palletTable's F1 to
                ' F21.
                work.Execute("create table PALLET(MONOPAL int, FieldType varchar(10), Prov varchar(20), PC varchar(6), RoutingInfo varchar(60), Mailing int, DepositDate date, Sequence int, BARCODE varchar(29), TotalContainers int, TotalBundles int, TotalPieces int, ServiceOption varchar(60), ServiceName varchar(60), ServiceOptionFR varchar(60), ServiceNameFR varchar(60), BARCODE2D varchar(64), Line2 varchar(60), Line3 varchar(60), FirstPC varchar(6), LastPC varchar(6))")
                For Each row As System.Data.DataRow In palletTable.Rows
                    For J As Integer = 0 To palletTable.Columns.Count - 1
                        If J = 0 Then
                            valueString += "('" + row.Item(J).ToString.Replace("'", "''")
                        ElseIf J = palletTable.Columns.Count - 1 Then
                            valueString += "','" + row.Item(J).ToString.Replace("'", "''") + "')"
                        Else
                            valueString += "','" + row.Item(J).ToString.Replace("'", "''")
                        End If
                    Next

                    work.Execute("insert into PALLET values " + valueString + ";")
                    valueString = ""
                Next

            End Using


            ' A uniquely named scratch database is created from the embedded empty ACCDB and
            ' registered for deletion.
            Dim TempFile As String = modStandardUtils.GenerateUniqueFileName(modSettings.GetWorkPath(String.Empty), "S9_", ".tpjf")
            FilesToBeDeleted.Add(TempFile)
            DBOLE.CreateDatabase(TempFile, My.Resources.EmptyACCDB)
            Using ADDLiST As New DBOLE(TempFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
                ' The Text driver reads the result file as comma-delimited with no header row, so
                ' the imported columns are named F1, F2 and so on. The folder and the file name
                ' are passed as separate parts of the source.
                Dim SQL As String = "select * INTO ADDLISTTMP FROM [Text;HDR=NO;FMT=Delimited(,);Database=" + AddDirSep(Path.GetDirectoryName(sortDetails.AddlistResultFile)) + "].[" + Path.GetFileName(sortDetails.AddlistResultFile) + "]"
                ADDLiST.Execute(SQL)



                ' Sort imports logic
                ADDLiST.Execute("UPDATE [;DATABASE=" + ImpFile.WorkName + "].[addlist]
                        INNER JOIN addlisttmp on addlist.iaddressid = addlisttmp.F1
                        SET addlist.buntype = addlisttmp.F2,
                        addlist.dmc = addlisttmp.F3,
                        addlist.PC = addlisttmp.F4,
                        addlist.listorder = addlisttmp.F5,
                        addlist.pallet = addlisttmp.F6,
                        addlist.bun = addlisttmp.F7,
                        addlist.bag = addlisttmp.F8,
                        addlist.bagbun = addlisttmp.F9,
                        addlist.breaks = addlisttmp.F10,
                        addlist.oel = addlisttmp.F11,
                        addlist.price = addlisttmp.F12")
            End Using
            swrite.Stop()
            ' The work database is reopened after the scratch database is closed, and the two
            ' lookup columns are indexed.
            Using work As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")
                ' ssql is restarted here, so the logged "SQL Index" time covers only the index
                ' creation.
                ssql = Stopwatch.StartNew
                work.CreateIndex("addlist", "iAddressID", "iAddressID", True)
                work.CreateIndex("addlist", "ListOrder", "ListOrder", False)
                ssql.Stop()
            End Using


        Catch ex As Exception
            ' Any failure in reading, running the engine or writing results returns this summary
            ' in place of an empty result.
            Return "Exception messages:" + ex.GetType().Name _
                        + " : " + ex.Message
        End Try


        ' Reached only on success. The progress controls are hidden again.
        If D Then
            progTitle.Text = ""
            progBar.Value = 100
            progBar.Visible = False
            progTitle.Visible = False
        End If

        soverall.Stop()


        ' The timings are logged for each phase: read, engine sort, write-back and indexing.
        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute All:" + soverall.Elapsed.ToString)
        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute SQL Read:" + s.Elapsed.ToString)
        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute Sort:" + ssort.Elapsed.ToString)
        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute SQL Write:" + swrite.Elapsed.ToString)
        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute SQL Index:" + ssql.Elapsed.ToString)

        Return returnValue
    End Function


    ''' <summary>
    ''' Takes the same approach as DoExecute, but the data passes through files. Rows are written to
    ''' a fixed-width FSU file, the engine is given only the XML details, and the engine writes a
    ''' file of SQL statements. Those statements are executed one by one against the work database,
    ''' and then addlist is updated from the ADDLISTTMP table they fill.
    ''' </summary>
    Private Function DoExecuteOriginal(ByVal sortDetails As CASortDetails, ByRef progBar As ProgressBar, ByRef progTitle As Label) As String
        Dim s As Stopwatch
        Dim soverall As Stopwatch = Stopwatch.StartNew
        Dim ssort As Stopwatch
        Dim swrite As Stopwatch

        Dim returnValue As String = ""
        Dim D As Boolean = False
        If (Not progBar Is Nothing And Not progTitle Is Nothing) Then
            D = True
            progBar.Value = 0
            progTitle.Text = "'"
            progBar.Visible = True
            progTitle.Visible = True
        End If

        ' All three file names are derived from PJFFile before ToXml is called, so the engine
        ' receives them.
        sortDetails.FSUFile = sortDetails.PJFFile + ".fsu" ' name of input file
        sortDetails.SQLDumpFile = sortDetails.PJFFile + ".dmp" ' name of output file
        sortDetails.AddlistResultFile = sortDetails.PJFFile + "list.dmp"


        s = System.Diagnostics.Stopwatch.StartNew()

        Dim FileInput As FileStream = Nothing
        Try
            Using work As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.WRITE, False, "")
                work.DropTable("ADDLISTMP")
                work.DropTable("BUNDLE")
                work.DropTable("BAG")
                work.DropTable("PALLET")
                Dim whereClause As String = "where PC is not null"
                If Not sortDetails.IncludeQuestionable Then
                    whereClause = whereClause + " AND ( mid(iAddStatus,4,1)<>'Q' or iAddStatus is null) "
                End If
                If Not sortDetails.IncludeUncorrectable Then
                    whereClause = whereClause + " AND VALID <> 'U'"
                End If
                Dim sqlCommand As String

                ' When thickness is not variable, two empty strings are selected in place of
                ' weight and thickness, so each line still has four fields.
                If sortDetails.variableThickness Then
                    sqlCommand = "select  iAddressId, PC, CA_WEIGHT_G,CA_THICKNESS_MM FROM addlist " & whereClause + " order by rrnumber, poboxnumber, streetname, streettype, streetdir, streetnumber, suite, iAddressID"
                Else
                    sqlCommand = "select iAddressId, PC,'' as g,''as mm FROM addlist " & whereClause + " order by rrnumber, poboxnumber, streetname, streettype, streetdir, streetnumber, suite, iAddressID"
                End If

                FileInput = New FileStream(sortDetails.FSUFile, FileMode.Create)

                Dim sqlString As String = ""
                Dim outputdat As Byte()
                Dim crlf(2) As Byte
                crlf(0) = 13
                crlf(1) = 10
                Using DataCommand As New OleDb.OleDbCommand(sqlCommand, work.connection)
                    Using DataReader As OleDb.OleDbDataReader = DataCommand.ExecuteReader
                        While DataReader.Read
                            ' Each line has fixed widths. The ID is left-aligned in 10 characters,
                            ' the trimmed postal code is padded and cut to exactly 10, and the
                            ' weight and thickness are each right-aligned in 10. For example, ID
                            ' 42 with postal code A1B2C3 starts "42        A1B2C3    ". Only the
                            ' postal code is cut to width.
                            sqlString = DataReader.GetValue(0).ToString.PadRight(10) + DataReader.GetValue(1).ToString.Trim.PadRight(10).Substring(0, 10) + DataReader.GetValue(2).ToString.PadLeft(10) + DataReader.GetValue(3).ToString.PadLeft(10)
                            ' Written in the system's default ANSI code page, followed by CR LF.
                            outputdat = Text.Encoding.Default.GetBytes(sqlString)
                            FileInput.Write(outputdat, 0, outputdat.Length)
                            FileInput.Write(crlf, 0, 2)
                        End While
                    End Using
                End Using

                ' Closed before the engine opens the file. The Finally block closes it again, and
                ' closing a FileStream twice does nothing.
                FileInput.Close()

                ' sqlString holds the last line that was written, so it is blank only when no row
                ' was read. In that case the file is deleted, and the existence check below
                ' reports that there is nothing to sort.
                If String.IsNullOrWhiteSpace(sqlString) Then
                    ' nothing to export
                    IO.File.Delete(sortDetails.FSUFile)
                End If
            End Using
        Catch ex As Exception
            Return "Exception messages:" + ex.GetType().Name _
             + " : " + ex.Message
        Finally
            If FileInput IsNot Nothing Then
                FileInput.Close()
            End If
        End Try
        s.Stop()

        If Not IO.File.Exists(sortDetails.FSUFile) Then
            ' nothing to export
            Return modInternationalization.Lt("No records selected to sort.")
        End If


        ssort = System.Diagnostics.Stopwatch.StartNew()
        Dim cmo As New CanlcpCLI.Canlcp
        ' Only the XML is passed to the engine. It reads the FSU file and writes SQLDumpFile, both
        ' named in that XML.
        Dim t As Task = Task.Run(Sub() returnValue = cmo.doExecute(sortDetails.ToXml))
        Try
            While Not t.IsCompleted

                t.Wait(1500)
                If D Then
                    progTitle.Text = cmo.statusText
                    progBar.Value = Convert.ToInt32(cmo.statusPercentage)
                    progTitle.Update()
                End If
            End While
        Catch ex As AggregateException

            For Each Exception As System.Exception In ex.InnerExceptions
                returnValue &= "Exception messages:" + Exception.GetType().Name _
                + " : " + Exception.Message + Environment.NewLine
            Next
            returnValue &= "Task status: " + CStr(t.Status)
        Finally
            If D Then
                progBar.Value = 0
                progTitle.Text = "'"
            End If
        End Try

        If Not String.IsNullOrWhiteSpace(returnValue) Then
            ' Return execute error
            Return returnValue
        End If

        ssort.Stop()
        swrite = System.Diagnostics.Stopwatch.StartNew()
        ' Each line of the dump file is one SQL statement that is run in file order.
        Dim SQLDumpReader As New StreamReader(sortDetails.SQLDumpFile, System.Text.Encoding.Default)
        Try
            If D Then
                progTitle.Text = modInternationalization.Lt("Set listorder")
                progBar.Value = 0
            End If
            Using work As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.SHARE_EXCLUSIVE, False, "")

                Dim DataCommand As New OleDb.OleDbCommand
                DataCommand.Connection = work.connection
                Dim i As Integer = 0
                While Not SQLDumpReader.EndOfStream
                    DataCommand.CommandText = SQLDumpReader.ReadLine()
                    DataCommand.ExecuteNonQuery()
                    i += 1
                    If D Then
                        ' The progress bar updates every 1000 statements as a share of
                        ' ImpFile.recordcount. For example, 3000 of 12000 records shows 25.
                        If (i Mod 1000) = 0 Then
                            If i < ImpFile.recordcount Then

                                progBar.Value = Convert.ToInt32(i / ImpFile.recordcount * 100)
                                progBar.Update()
                            End If
                        End If
                    End If
                End While


                ' Sort imports logic
                DataCommand.CommandText = "UPDATE addlist 
                        INNER JOIN addlisttmp on addlist.iaddressid = addlisttmp.iaddressid 
                        SET addlist.PC = addlisttmp.pc,
                        addlist.buntype = addlisttmp.buntype,
                        addlist.dmc = addlisttmp.dmc,
                        addlist.listorder = addlisttmp.listorder,
                        addlist.pallet = addlisttmp.pallet,
                        addlist.bun = addlisttmp.bun,
                        addlist.bag = addlisttmp.bag,
                        addlist.bagbun = addlisttmp.bagbun,
                        addlist.breaks = addlisttmp.breaks,
                        addlist.oel = addlisttmp.oel,
                        addlist.price = addlisttmp.price,
                        addlist.sortedid = addlisttmp.sortedid"

                ' Copies the engine's results from ADDLISTTMP into addlist, including sortedid.
                ' The table is then dropped so the next run can create it again.
                DataCommand.ExecuteNonQuery()

                DataCommand.CommandText = "DROP TABLE ADDLISTTMP"
                DataCommand.ExecuteNonQuery()

            End Using
        Finally ' Make sure we free the resources for deletion
            ' The reader is closed in Finally so the dump file is not locked when it is deleted
            ' below.
            SQLDumpReader.Close()
            If D Then
                progTitle.Text = ""
                progBar.Value = 100
                progBar.Visible = False
                progTitle.Visible = False
            End If
        End Try
        swrite.Stop()

        IO.File.Delete(sortDetails.FSUFile)
        IO.File.Delete(sortDetails.SQLDumpFile)
        soverall.Stop()

        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute All:" + soverall.Elapsed.ToString)
        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute SQL Read:" + s.Elapsed.ToString)
        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute Sort:" + ssort.Elapsed.ToString)
        FileLog(LOG_FILE_STOPWATCH, "CASort.DoExecute SQL Write:" + swrite.Elapsed.ToString)

        Return returnValue

    End Function

    ''' <summary>
    ''' Sends a CASORT request with the validateOfficeOutlet action to the engine and converts its
    ''' text reply with GetAnyBoolean. pc and outletNumber are passed ByRef but are not changed
    ''' here.
    ''' </summary>
    Private Function ValidateOfficeOutlet(ByVal city As String, ByVal prov As String, ByRef pc As String, ByRef outletNumber As String, ByVal mailingDate As Date) As Boolean
        Dim cliCommand As String
        Dim str As String

        ' The DMD database path is chosen by mailing date. All filter values are upper-cased
        ' before they are put into the XML request.
        cliCommand = _
            "<CASORT>" & _
            "<DMDPATH>" & modDatabase.GetAnyDMDDBPath(mailingDate) & "</DMDPATH>" & _
            "<ACTION>" & CASortActions.validateOfficeOutlet & "</ACTION>" & _
            "<FILTERPROV>" & prov.ToUpper & "</FILTERPROV>" & _
            "<FILTERCITY>" & city.ToUpper & "</FILTERCITY>" & _
            "<FILTERPC>" & pc.ToUpper & "</FILTERPC>" & _
            "<FILTEROUTLETNUMBER>" & outletNumber.ToUpper & "</FILTEROUTLETNUMBER>" & _
            "</CASORT>"

        str = New CanlcpCLI.Canlcp().doExecute(cliCommand)

        ValidateOfficeOutlet = GetAnyBoolean(str)

    End Function

End Class
