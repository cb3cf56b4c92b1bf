' Sizes and produces PCT mailings. Addresses from the job's addlist table are sent in chunks to a
' remote service, and the replies fill a local PCT_TEMP table with one row per POCI. Suppression
' matches, a random record limit and seed matches then edit that table. GeneratePCTEstimate and
' DoPCTExport both call GetPOCIList to rebuild PCT_TEMP; the estimate renders it as an HTML
' report, while the export first obtains an identifier from the server, writes PCT_TEMP to a
' pipe-delimited file and produces a PDF report. Chunks go out through a WebClientArray, replies
' collect in the shared ReturnedBlocks list, batches keeps each chunk's payload so a missing reply
' can be asked for again, and BuildString unpacks the sorted replies. Module-level counters
' persist across calls, so DoPCTExport adds demographics only when an earlier estimate counted
' more rows than the chosen limit.
Option Compare Text
Option Explicit On
Imports ADODB
Imports System.IO
Imports System.Collections.Specialized
Imports iAddress.PDFSharpW
Imports System.Text

Module modPCT
    ''' <summary>
    ''' Upper bound for the truncation length; VerifyPCT clamps PCTFormChoices.truncationLength into
    ''' the range 0 to this value before any request carries it as truncLength.
    ''' </summary>
    Public Const SPRAY_ADDR_SIZE As Integer = 70

    ''' <summary>
    ''' Endpoint names appended to SERVER_PCT_URL(): PCList takes the PC~RRNUMBER pairs of the job,
    ''' Lookup takes full address records for both suppression and seed matching, and OpenJob is
    ''' called once per export before the list is rebuilt.
    ''' </summary>
    Const PCTPCLIST As String = "PCList"
    Const PCTLOOKUP As String = "Lookup"
    Const PCTOPENJOB As String = "OpenJob"

    Const PCTSERVICECODE_REGULAR As String = "10"
    Const PCTSERVICECODE_SPRAYSV As String = "12"

    ''' <summary>
    ''' Number of records per chunk for the postal code list. SetPBar also uses it as the progress
    ''' bar maximum, which fits because every progress value passed there is a percentage capped at
    ''' 100.
    ''' </summary>
    Const BATCHSIZE As Integer = 100

    ''' <summary>
    ''' Incremented at the start of every GetPOCIList run, estimate or export, and never reset in
    ''' this module; DoPCTExport sends it to OpenJob as reportsrun and WriteSummary prints it.
    ''' </summary>
    Dim sizingCount As Integer
    ''' <summary>
    ''' Incremented once per DoPCTExport call that gets past the OpenJob and overwrite checks;
    ''' printed only in the final PDF report.
    ''' </summary>
    Dim productionCount As Integer
    ''' <summary>
    ''' Set at the start of every GetPOCIList run; WriteSummary prints the time elapsed since this
    ''' moment in the final report.
    ''' </summary>
    Dim firstSizing As Date

    ''' <summary>
    ''' Reply blocks that WebClientArray.WaitResult appends for the current phase. Each phase
    ''' (postal code list, suppression, seeds) replaces it with a new list first, so BuildString and
    ''' RetStringIndex only ever see that phase's replies.
    ''' </summary>
    Dim ReturnedBlocks As New System.Collections.Generic.List(Of String)
    ''' <summary>
    ''' Row count of PCT_TEMP taken by the last GetHTMLPCTReport call; DoPCTExport compares the
    ''' record limit against it to decide whether demographic selection runs.
    ''' </summary>
    Dim lastPCTtotal As Integer = 0

    ''' <summary>
    ''' Payload of every chunk sent in the current phase, indexed by chunk ID, kept so that a chunk
    ''' whose reply never arrived can be sent again. ReDim batches(0) resets it to a single empty
    ''' slot, which AddToBatches and WaitAndOrder treat as "nothing sent yet".
    ''' </summary>
    Dim batches() As String

    ''' <summary>
    ''' Returns the form's index for the named page, or 0 when no form is passed, so VerifyPCT can
    ''' also validate choices without a form.
    ''' </summary>
    Private Function GetFormIndex(ByRef form As FormPCT2, pageName As String) As Integer
        If Not form Is Nothing Then
            GetFormIndex = form.FindPageIndex(pageName)
        Else
            GetFormIndex = 0
        End If
    End Function

    ''' <summary>
    ''' Validates the choices and normalises some of them in place through the ByRef pct. Checks run
    ''' in a fixed order and each failure overwrites ErrInfo and pageToOpen, so only the last
    ''' failure's message is shown and its page returned. Returns -1 when every check passes; with
    ''' no form a failure returns 0, from GetFormIndex.
    ''' </summary>
    Public Function VerifyPCT(ByRef form As FormPCT2, ByRef pct As PCTFormChoices) As Integer
        Dim ErrInfo As String = ""
        Dim pageToOpen As Integer = -1
        ' A householder filter with no type ticked would leave nothing for the server to keep, so
        ' it is reported against the filters page.
        If pct.filterHouseholder And Not pct.HHApartments And Not pct.HHBusiness _
            And Not pct.HHFarms And Not pct.HHHouses Then
            ErrInfo = "A householder type filter was chosen but no values were selected."
            ErrInfo = Lt(ErrInfo)
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_FILTERS)
        End If

        ' The truncation length is clamped rather than reported: for example -3 becomes 0 and 95
        ' becomes 70.
        If pct.truncationLength < 0 Then
            pct.truncationLength = 0
        End If
        If pct.truncationLength > SPRAY_ADDR_SIZE Then
            pct.truncationLength = SPRAY_ADDR_SIZE
        End If

        ' Only a count of exactly zero is treated as an invalid limit when limiting is switched
        ' on.
        If pct.limitResults And pct.limitResultsCount = 0 Then
            ErrInfo = "A record limit was selected but the value entered is not a valid limit."
            ErrInfo = Lt(ErrInfo)
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_FILTERS)
        End If

        'list
        If pct.listByFile And Not IsArrayInitialized(pct.listMergeFiles) Then
            ' For each list the file check wins over the field check, so at most one message per
            ' list is raised.
            ErrInfo = "A list of POCI's by merged file has no files selected."
            ErrInfo = Lt(ErrInfo)
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_PCLIST)
        ElseIf pct.listByField And Not IsArrayInitialized(pct.listFieldChoice) Then
            ErrInfo = "A list of POCI's by field value has not fields selected."
            ErrInfo = Lt(ErrInfo)
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_PCLIST)
        End If

        'seedlist
        If pct.seedByFile And Not IsArrayInitialized(pct.seedMergeFiles) Then
            ErrInfo = "A selection of seed addresses by file has no files selected."
            ErrInfo = Lt(ErrInfo)
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_SEEDLIST)
        ElseIf pct.seedByField And Not IsArrayInitialized(pct.seedFieldChoice) Then
            ErrInfo = "A selection of seed addresses by field has no fields selected."
            ErrInfo = Lt(ErrInfo)
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_SEEDLIST)
        ElseIf Not pct.seedSelectNone And _
        Not pct.seedByFile And Not pct.seedByField Then
            ' When no seed mode is chosen at all, 'none' is switched on so GetPOCIList skips the
            ' seed query and the seed phase.
            pct.seedSelectNone = True
        End If

        'suppressionlist
        If pct.suppByFile And Not IsArrayInitialized(pct.suppMergeFiles) Then
            ErrInfo = "A selection of suppress addresses by file has no files selected."
            ErrInfo = Lt(ErrInfo)
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_SUPPRESSLIST)
        ElseIf pct.suppByField And Not IsArrayInitialized(pct.suppFieldChoice) Then
            ErrInfo = "A selection of suppress addresses by field has no fields selected."
            ErrInfo = Lt(ErrInfo)
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_SUPPRESSLIST)
        ElseIf Not pct.suppressSelectNone And _
        Not pct.suppByFile And Not pct.suppByField Then
            ' Same fallback for suppression: with neither file nor field mode set, GetPOCIList
            ' skips the suppression phase.
            pct.suppressSelectNone = True
        End If

        ' Runs last, so a missing customer overrides any earlier message and page; the customer
        ' box also receives focus so the user lands on it.
        If Not form Is Nothing AndAlso String.IsNullOrWhiteSpace(form.cmbCustomer.Text) Then
            pageToOpen = GetFormIndex(form, FormPCT2.PCT_PAGE_FILTERS)
            ErrInfo = Lt("A PCT Customer must be selected.")
            If Not form Is Nothing Then form.cmbCustomer.Focus()
        End If

        ' A single warning is shown for the whole validation, holding the message of the last
        ' failing check.
        If Not String.IsNullOrWhiteSpace(ErrInfo) Then
            IAddressMessage(Nothing, MessageType.mtWarningOKOnly, ErrInfo, Lt("Invalid Entries"))
        End If

        Return pageToOpen
    End Function

    ''' <summary>
    ''' Produces the final output in a fixed order: open a job on the server, confirm overwriting
    ''' the target file, rebuild PCT_TEMP through GetPOCIList with the returned log id, optionally
    ''' run demographic selection, write the data file, then write the PDF. Returns an empty string
    ''' on success, otherwise the text of the failure.
    ''' </summary>
    Public Function DoPCTExport(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, _
                                ByRef pct As PCTFormChoices, filename As String, reportFileName As String) As String
        Dim mlgid As String
        Dim str As String
        Dim retString As String = ""
        Dim ErrInfo As String
        Dim outLine As String

        Dim p As New PCTInfo

        Dim rs As ADODB.Recordset = Nothing

        Dim strquery As String

        Try
            Using webList As New WebClientEx
                ' The running sizing count goes out as reportsrun, so the server receives how many
                ' list builds preceded this export.
                webList.AddParameters(GetUserPasswordScodeArray(), New String() {"reportsrun=" & sizingCount})
                Dim params As NameValueCollection = webList.GetParameters()
                retString = webList.Post(modCustom.C.SERVER_PCT_URL(), PCTOPENJOB, params, True)
            End Using

            ' A valid OpenJob reply is at least six characters long with its first "*" at position
            ' 5; anything else stops the export as an invalid subscription.
            If Len(retString) < 6 Then
                Using frm As New FormNCOAinformation()
                    frm.DisplayMessage(Lt("An error occurred retrieving a mailing id.") & Environment.NewLine &
                                       Lt("Please check that you have a valid subscription and then") _
                                       & Environment.NewLine & Lt("Please contact Northwind Support at ") _
                                       & Environment.NewLine & "<light blue>555-0100</> or <light blue>1-800-555-0199 extension 5.</>")
                End Using
                Return Lt("Invalid subscription")
            ElseIf InStr(retString, "*", vbTextCompare) <> 5 Then
                Using frm As New FormNCOAinformation()
                    frm.DisplayMessage(Lt("An error occurred retrieving a mailing id.") & Environment.NewLine &
                                       Lt("Please check that you have a valid subscription and then") _
                                       & Environment.NewLine & Lt("Please contact Northwind Support at ") _
                                       & Environment.NewLine & "<light blue>555-0100</> or <light blue>1-800-555-0199 extension 5.</>")
                End Using
                Return Lt("Invalid subscription")
            End If

            ' The reply is split at that "*": the four characters before it become str, later
            ' printed as the Mailing ID in the PDF, and everything after it becomes mlgid, which
            ' GetPOCIList sends as logid with each chunk. A ten-character reply yields a
            ' four-character str and a five-character mlgid.
            str = Mid(retString, 1, InStr(retString, "*", vbTextCompare) - 1)
            mlgid = Mid(retString, InStr(retString, "*", vbTextCompare) + 1)

            If System.IO.File.Exists(filename) Then
                ' In automation mode an existing output file is deleted without asking.
                If typeAutomate.Automation_ON Then
                    Kill(filename)
                Else
                    If MsgBox(Lt("The file selected already exists, overwrite?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Lt("Overwrite?")) = vbNo Then
                        Return Lt("User Cancelled")
                    Else
                        Kill(filename)
                    End If
                End If
            End If

            ' Counted before the list is rebuilt, so an export that fails later still counts as a
            ' production file in later reports.
            productionCount += 1 'record the intent to produce a full file

            ' Rebuilds PCT_TEMP from scratch and refills p; a non-empty return is an error or
            ' cancel text, and HasError marks a server failure.
            retString = GetPOCIList(frmMain, frmPCT, p, pct, mlgid)

            If Not String.IsNullOrWhiteSpace(retString) Then
                IAddressMessage(Nothing, MessageType.mtFatal, retString, Lt("Error"))
                ' Exit Try jumps to Finally and the function then returns retString, so the caller
                ' receives the error text that was just shown.
                Exit Try
            ElseIf p.HasError Then
                Exit Try
            End If

            ' Demographic selection needs a positive limit below the row count of the last
            ' estimate: with 2000 rows estimated, a limit of 500 runs it, a limit of 2500 does
            ' not. Otherwise includeDemographics is cleared, which also removes the demographic
            ' lines from the PDF.
            If pct.includeDemographics And pct.limitResultsCount > 0 _
                And pct.limitResults And pct.limitResultsCount < lastPCTtotal Then
                SetPBar(frmMain, frmPCT, "Gathering Demographic Data", 0)
                retString = modDemographicData.PctDemographics(pct.limitResultsCount, Nothing,
                            GetFormMainMenu().ProgressBar, GetFormMainMenu().lblautoview, True)
                UnsetPBar(frmMain, frmPCT)
            Else
                pct.includeDemographics = False
            End If

            ' retString is still empty here when demographics were skipped, because the
            ' GetPOCIList result was checked above.
            If Not retString = "" Then
                IAddressMessage(Nothing, MessageType.mtFatal, retString, Lt("Error"))
                Exit Try
            End If

            ' ErrInfo is reused to hold the output folder for the write check.
            ErrInfo = StripFileName(filename)
            ' When the folder is not writable, no data file is written but the PDF report is still
            ' produced.
            If CanWriteToPath(ErrInfo) Then
                SetPBar(frmMain, frmPCT, Lt("Exporting data"), 0)

                If IO.File.Exists(filename) Then
                    IO.File.Delete(filename)
                End If

                Using swriteout As New StreamWriter(filename, False, Encoding.Default)
                    ' Grouping on every selected column writes each distinct row once, ordered by
                    ' postal code, then POCI, then address.
                    strquery = "SELECT PC, POCI, ADDR, CITY, PROV FROM PCT_TEMP " &
                    "GROUP BY PC, POCI, ADDR, CITY, PROV ORDER BY PC, POCI, ADDR"
                    rs = ImpFile.DbTemp.OpenRecordSet(strquery)

                    Dim total As Integer = DBADO.RecordCount(rs, ImpFile.DbTemp), count As Integer = 0
                    While Not (rs.EOF)
                        ' The progress text is refreshed once every 1000 rows rather than for each
                        ' row.
                        If (count Mod 1000) = 0 Then
                            SetPBar(frmMain, frmPCT, Lt("Exporting data"), (count / total * 100))
                        End If
                        ' Each output line is ADDR|CITY|PROV|PC; POCI only decides the order and
                        ' is not written.
                        outLine = FVSADODB(rs("ADDR")) & "|" & FVSADODB(rs("CITY")) & "|" & FVSADODB(rs("PROV")) & "|" & FVSADODB(rs("PC"))
                        swriteout.WriteLine(outLine)
                        count += 1
                        rs.MoveNext()
                    End While
                    rs.Close()
                    ' Cleared after closing so the Finally block does not close the same recordset
                    ' again.
                    rs = Nothing
                End Using
            End If

            ' str, the part of the OpenJob reply before the "*", becomes the Mailing ID;
            ' finalReport True adds the postal code, FSA and unused postal code pages.
            MakeAndDisplayPDF(frmMain, frmPCT, p, pct, reportFileName, True, str)

        Catch ee As Exception
            IAddressMessage(Nothing, MessageType.mtFatal, ee.Message, Lt("Error"))
            Return ee.Message
        Finally
            ' Closes a recordset left open when an exception interrupts the export loop, then
            ' hides the progress bars.
            If rs IsNot Nothing Then rs.Close()
            UnsetPBar(frmMain, frmPCT)
        End Try
        Return retString
    End Function

    ''' <summary>
    ''' Counters that GetPOCIList fills and both reports read. PociCount still includes rows that
    ''' suppression later deleted, so the PDF summary subtracts SuppressRemovedCount to get the
    ''' printable total.
    ''' </summary>
    Public Class PCTInfo
        Public Property PociCount As Integer = 0
        Public Property PcCount As Integer = 0
        Public Property SeedSentCount As Integer = 0
        Public Property SeedMatchCount As Integer = 0
        Public Property SeedAddedCount As Integer = 0
        Public Property SuppressSentCount As Integer = 0
        Public Property SuppressMatchCount As Integer = 0
        Public Property SuppressRemovedCount As Integer = 0
        Public Property HasError As Boolean = False
    End Class

    ''' <summary>
    ''' Sizing run: rebuilds PCT_TEMP with an empty log id and, when no error text or flag comes
    ''' back, returns the HTML estimate; otherwise returns an empty string.
    ''' </summary>
    Public Function GeneratePCTEstimate(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef pct As PCTFormChoices) As String
        Dim p As New PCTInfo

        Try
            Dim retString As String = GetPOCIList(frmMain, frmPCT, p, pct, "")
            If String.IsNullOrWhiteSpace(retString) = True And p.HasError = False Then
                Return GetHTMLPCTReport(frmMain, frmPCT, p, pct.includeDemographics, pct.limitResultsCount)
            Else
                Return String.Empty
            End If
        Finally
            ' Hides the progress bars even when the list build or the report throws.
            UnsetPBar(frmMain, frmPCT)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds PCT_TEMP in phases: check the seed and suppression queries, recreate the table,
    ''' send PC~RRNUMBER chunks to PCList and store the returned POCIs, send suppression addresses
    ''' to Lookup and delete matched POCIs, apply the random record limit, then send seed addresses
    ''' to Lookup and insert them. Returns an empty string on success; a cancel or failure returns
    ''' its text. Each phase uses its own WebClientArray and starts from a reset ReturnedBlocks and
    ''' batches.
    ''' </summary>
    Private Function GetPOCIList(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef p As PCTInfo,
                                       ByRef pct As PCTFormChoices, ByRef logID As String) As String
        Dim filter As String = "" 'the pre-existing table's filter for the desired area
        Dim seedFilter As String = ""
        Dim suppressFilter As String = ""
        Dim strtemp As String
        Dim retString As String
        Dim HouseholderValues As String = ""
        Dim SeedBlocks() As String = {}
        Dim POCIlist() As String = {}
        Dim str As String
        Dim pcData As String = ""
        Dim i As Integer, k As Integer
        Dim nlines As Integer
        Dim pc As String
        Dim addline As String
        Dim lineParts() As String
        Dim limit As Integer

        Dim rs As ADODB.Recordset = Nothing
        Dim seedrs As ADODB.Recordset = Nothing
        Dim rstemp As ADODB.Recordset = Nothing

        seedFilter = ""

        Try
            ' The seed query runs here only to enforce the cap of ten seed records before any
            ' table work; the seeds are queried again later for sending.
            If Not pct.seedSelectNone Then
                seedFilter = GetSeedsSQLStatement(pct)
                ' Queries longer than 861 characters are refused before being run.
                If Len(seedFilter) > 861 Then
                    Return Lt("Seed filter objects are too long to be supported.")
                End If
                seedrs = ImpFile.DbTemp.OpenRecordSet(seedFilter)
                If seedrs.EOF = False Then
                    ' Moves to the last record before counting; an empty seed result skips the
                    ' cap.
                    seedrs.MoveLast()
                    If 10 < DBADO.RecordCount(seedrs, ImpFile.DbTemp) Then
                        seedrs.Close()
                        seedrs = Nothing
                        Return Lt("There is a maximun of 10 seed records that can be used.") & Environment.NewLine &
                        Lt("Filter you seed records to have 10 or less records.")
                    End If
                    p.SeedSentCount = DBADO.RecordCount(seedrs, ImpFile.DbTemp)
                    seedrs.Close()
                    seedrs = Nothing
                End If
            End If

            suppressFilter = ""
            If Not pct.suppressSelectNone Then
                suppressFilter = GetSuppressSQLStatement(pct)
                ' The suppression query is only built and checked for length here; it runs later
                ' in the suppression phase.
                If Len(suppressFilter) > 861 Then
                    Return Lt("Suppress filter objects are too long to be supported.")
                End If
            End If

            ' Identical SQL text selects identical records, which would be both removed and added
            ' back, so the user may cancel.
            If seedFilter <> "" And seedFilter = suppressFilter Then
                If MsgBox(Lt("You have selected the exact same records to be added as seeds and to be removed as suppression.") &
                      Lt("Would like to continue?"), vbYesNo, "iAddress™") = vbNo Then
                    Return Lt("User Cancelled")
                End If
            End If

            'get everything into the database
            Dim tdate As Date = Now
            ' Seeds Rnd from the current time so each run gives rows a different random rndVal,
            ' and therefore a different selection when the limit is applied.
            Randomize(tdate.ToOADate)

            'Get rid of any table from before.
            If ImpFile.DbTemp.DoesTableExist("PCT_TEMP") Then
                ImpFile.DbTemp.Execute("DROP TABLE PCT_TEMP")
            End If

            ' POCI is the primary key, so a second insert of the same POCI fails; HSET below keeps
            ' list rows unique and the seed phase handles repeats. rndVal is the random sort key
            ' used by the record limit.
            ImpFile.DbTemp.Execute("CREATE TABLE PCT_TEMP (PC varchar(6), ADDR varchar(255), CITY varchar(100), " &
                                   "PROV varchar(10), POCI varchar(11) PRIMARY KEY, rndVal DOUBLE, " &
                                   "demographicOrder LONG)")
            ImpFile.DbTemp.Execute("CREATE INDEX PCT_TEMP_PC_INDEX ON PCT_TEMP (PC)")
            ImpFile.DbTemp.Execute("CREATE INDEX PCT_TEMP_INDEX ON PCT_TEMP (POCI)")
            ImpFile.DbTemp.Execute("CREATE INDEX DEMO_INDEX ON PCT_TEMP (demographicOrder)")

            rstemp = ImpFile.DbTemp.OpenTable("PCT_TEMP")

            ' The counters start at zero for this run. PociCount is not reset here; both callers
            ' pass a new PCTInfo, so it starts at zero.
            p.PcCount = 0
            p.HasError = False
            p.SeedSentCount = 0
            p.SuppressSentCount = 0
            p.SeedMatchCount = 0
            p.SuppressMatchCount = 0
            p.SeedAddedCount = 0
            p.SuppressRemovedCount = 0

            'clear dictionaries
            ReturnedBlocks = New System.Collections.Generic.List(Of String)
            ' Leaves one empty slot, which AddToBatches fills first, so the first chunk gets ID 0.
            ReDim batches(0)

            SetPBar(frmMain, frmPCT, Lt("Gathering PC data"), 0)

            firstSizing = Now

            With pct
                ' Counted before any of the checks below, so a run that returns early still counts
                ' as a sizing.
                sizingCount += 1
                ' HouseholderValues is built as three "|" separated fields: household types, a
                ' business or residential code, and a multi-unit flag. With Apartments and Houses
                ' ticked, residential excluded and multi-unit only, it becomes "AH|B|1"; with no
                ' filters at all it is "||".
                If .filterHouseholder Then
                    If .HHApartments Then HouseholderValues += "A"
                    If .HHBusiness Then HouseholderValues += "B"
                    If .HHFarms Then HouseholderValues += "F"
                    If .HHHouses Then HouseholderValues += "H"
                End If
                HouseholderValues += "|"
                ' Entered when either exclusion is set: excluding residential keeps "B", excluding
                ' business keeps "R", and excluding both would leave no addresses, so the run
                ' stops.
                If Not (Not .filterExcludeBusiness And Not .filterExcludeResidential) Then
                    If Not .filterExcludeBusiness Then
                        HouseholderValues += "B"
                    ElseIf Not .filterExcludeResidential Then
                        HouseholderValues += "R"
                    Else
                        Return Lt("When business and residential addresses are filtered there will be no results.")
                    End If
                End If
                HouseholderValues += "|"
                If .multiUnitOnly Then
                    HouseholderValues += "1"
                ElseIf .multiUnitNo Then
                    HouseholderValues += "0"
                End If

                'first generate the list of pc+rrnumbers from the current job where the pc is valid.

                str = modCustom.C.SERVER_PCT_URL() & PCTPCLIST
                ' Only job rows that have a postal code take part, one row per distinct PC and
                ' RRNUMBER pair, sorted by PC.
                strtemp = "SELECT PC, RRNUMBER FROM addlist WHERE PC <> '' "
                ' AcquireFilter's result starts with " AND ", so it follows the WHERE clause
                ' directly.
                filter = AcquireFilter(.listByFile, .listMergeFiles, .listByField, .listFieldChoice)
                'Select whether we are doing this based on commands or whether the main screen is set for selected records.
                strtemp &= filter & " GROUP BY PC, RRNUMBER ORDER BY PC"
                If Len(strtemp) > 861 Then
                    Return Lt("Postal Code list filter objects are too long to be supported.")
                End If
                rs = ImpFile.DbTemp.OpenRecordSet(strtemp)

                ' Moves to the end and back before counting, so ctotal covers the whole result and
                ' the loop starts at the first row.
                rs.MoveLast()
                rs.MoveFirst()

                i = 0
                k = 0
                Dim ctotal As Integer = DBADO.RecordCount(rs, ImpFile.DbTemp)

                ' A new WebClientArray for this phase; replies to its requests are appended to
                ' ReturnedBlocks.
                Using webArr As New WebClientArray(3, WebClientArray.PROCESS_TYPE.PCT)
                    While Not (rs.EOF)

                        ' Spaces are removed from both values; pairs are written as PC~RRNUMBER
                        ' and joined with "|".
                        pc = Replace(FVSADODB(rs("PC")), " ", "")
                        addline = Replace(FVSADODB(rs("RRNUMBER")), " ", "")

                        pcData &= If(i = 0, "", "|") & pc & "~" & addline
                        i += 1


                        ' Sending fills the first half of the bar (0 to 50%); storing the returned
                        ' POCIs fills the second half.
                        If (k Mod 500) = 0 Then
                            SetPBar(frmMain, frmPCT, Lt("Generating POCI list"), (k / ctotal) * 50)
                        End If

                        k += 1

                        ' Every 100 pairs the chunk is stored in batches and sent with ID
                        ' batches.Length - 1. With 250 pairs, chunks 0 and 1 carry 100 pairs each
                        ' here and chunk 2 carries the last 50 after the loop.
                        If i >= BATCHSIZE Then
                            AddToBatches(pcData)
                            webArr.WaitResult(str, "chunkID=" & batches.Length - 1 & "&pcData=" & URLEncode(pcData) & "&filters=" &
                                              URLEncode(HouseholderValues) & "&truncLength=" & URLEncode(pct.truncationLength) &
                                              "&logid=" & URLEncode(logID), ReturnedBlocks)
                            i = 0
                            pcData = ""
                        End If

                        rs.MoveNext()
                    End While

                    rs.Close()
                    rs = Nothing

                    'Need to pickup the last increment (1 to 99) records
                    If Not String.IsNullOrWhiteSpace(pcData) Then
                        AddToBatches(pcData)
                        webArr.WaitResult(str, "chunkID=" & batches.Length - 1 & "&pcData=" & URLEncode(pcData) & "&filters=" &
                                          URLEncode(HouseholderValues) & "&truncLength=" & URLEncode(pct.truncationLength) &
                                          "&logid=" & URLEncode(logID), ReturnedBlocks)
                    End If

                    ' Repeats until a block has arrived for every chunk. Each pass asks again for
                    ' as many chunks as blocks are missing: the lowest chunk IDs that no returned
                    ' block carries, the last chunk included.
                    While Not WaitAndOrder(webArr)
                        ' RetStringIndex maps each reply to its chunk ID; a reply that does not
                        ' start with "*" counts as chunk 0.
                        Dim returnedIDs As List(Of Integer) = Enumerable.Range(0, ReturnedBlocks.Count).Select(AddressOf RetStringIndex).ToList()
                        Dim index As Integer = 0
                        For j As Integer = ReturnedBlocks.Count To batches.Length - 1
                            While returnedIDs.Contains(index)
                                index += 1
                            End While
                            'rerequest packet
                            webArr.WaitResult(str, "chunkID=" & index & "&pcData=" & URLEncode(batches(index)) & "&filters=" &
                                              URLEncode(HouseholderValues) & "&truncLength=" & URLEncode(pct.truncationLength) &
                                              "&logid=" & URLEncode(logID), ReturnedBlocks)
                            index += 1
                        Next
                    End While
                End Using

                ' BuildString appends every returned item to POCIlist and returns the summed
                ' totals, which become PcCount. A non-numeric result is either the status error
                ' text or a reply that lacked the "*" markers, and is shown as the server's
                ' message.
                retString = BuildString(POCIlist)
                If retString = "" Then
                    IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("The server returned an unexpected result, the process did not complete."),
                                    Lt("Invalid return"))
                    p.HasError = True
                    Return Lt("The server returned an unexpected result, the process did not complete.")
                End If
                If Not IsNumeric(retString) Then
                    IAddressMessage(Nothing, MessageType.mtFatal, Lt("Server reported issues with postal code list: ") & retString, Lt("Server Error"))
                    p.HasError = True
                    Return Lt("Server reported issues with postal code list: ") & retString
                End If
                pc = ""
                ' Holds every POCI stored during this run; the seed phase reuses it to recognise
                ' seeds that are already in the table.
                Dim HSET As New System.Collections.Generic.HashSet(Of String)() 'keeps us from adding doubles
                p.PcCount = CInt(retString)

                If POCIlist(0) <> "" Then
                    'these are POCIs
                    nlines = 0
                    For i = 0 To POCIlist.Length - 1
                        If (nlines Mod 500) = 0 Then
                            SetPBar(frmMain, frmPCT, Lt("Generating POCI list"), 50 + ((nlines / POCIlist.Length - 1) * 50))
                        End If
                        nlines += 1
                        ' A six-character element is a postal code and applies to the POCI
                        ' elements that follow it. Any other element starts with the 11-character
                        ' POCI, and its remainder from character 12 is read as "ADDR+CITY+PROV".
                        If Len(POCIlist(i)) = 6 Then
                            pc = POCIlist(i)
                        Else
                            retString = POCIlist(i).Substring(0, 11)
                            ' HashSet.Add returns False for a POCI already stored, which would
                            ' break the primary key, so repeats are skipped and not counted in
                            ' PociCount.
                            If HSET.Add(retString) = True Then
                                rstemp.AddNew()
                                rstemp.Fields("PC").Value = pc
                                rstemp.Fields("POCI").Value = retString
                                lineParts = Split(Mid(POCIlist(i), 12), "+")
                                ' Only a remainder that splits into exactly three parts fills the
                                ' address columns and rndVal; otherwise the row keeps PC and POCI
                                ' with no random key.
                                If lineParts.Length = 3 Then
                                    rstemp.Fields("ADDR").Value = lineParts(0)
                                    rstemp.Fields("CITY").Value = lineParts(1)
                                    rstemp.Fields("PROV").Value = lineParts(2)
                                    rstemp.Fields("rndVal").Value = Rnd()
                                End If
                                rstemp.Update()

                                p.PociCount += 1
                            End If
                        End If
                    Next
                End If

                ' Shared reply state is reset before the suppression phase so BuildString only
                ' parses suppression replies.
                ReturnedBlocks = New System.Collections.Generic.List(Of String)
                ReDim batches(0)
                'now deal with the suppression list    --------------------------------------------------------------------
                If Not .suppressSelectNone Then
                    SetPBar(frmMain, frmPCT, Lt("Gathering suppress data"), 0)
                    ' Suppression addresses go to the Lookup endpoint.
                    str = modCustom.C.SERVER_PCT_URL() & PCTLOOKUP

                    rs = ImpFile.DbTemp.OpenRecordSet(suppressFilter)

                    pcData = ""

                    i = 0
                    k = 0
                    ' The EOF guard lets an empty suppression result skip the move calls and send
                    ' nothing.
                    If rs.EOF = False Then
                        rs.MoveLast()
                        rs.MoveFirst()
                    End If
                    ctotal = DBADO.RecordCount(rs, ImpFile.DbTemp)

                    Using webArr As New WebClientArray(3, WebClientArray.PROCESS_TYPE.PCT)

                        While Not (rs.EOF)
                            ' Each record is sent as
                            ' addType|PC|RRNUMBER|POBOXNUMBER|STREETNUMBER|STREETNAME|SUITE, and
                            ' records are joined with "*".
                            pcData &= (If(i = 0, "", "*")) & _
                                FVSADODB(rs("addType")) & "|" & FVSADODB(rs("PC")) & "|" & FVSADODB(rs("RRNUMBER")) & "|" &
                                    FVSADODB(rs("POBOXNUMBER")) & "|" & FVSADODB(rs("STREETNUMBER")) & "|" & FVSADODB(rs("STREETNAME")) & "|" &
                                    FVSADODB(rs("SUITE"))
                            i += 1
                            p.SuppressSentCount += 1

                            If (k Mod 500) = 0 Then
                                SetPBar(frmMain, frmPCT, Lt("Generating suppress list"), (k / ctotal) * 100)
                            End If
                            k += 1

                            ' This test is "greater than", so a suppression chunk is sent once it
                            ' holds 101 records.
                            If i > BATCHSIZE Then
                                AddToBatches(pcData)
                                webArr.WaitResult(str, "data=" & URLEncode(pcData) & "&chunkID=" & batches.Length - 1 &
                                                  "&logid=" & URLEncode(logID), ReturnedBlocks)
                                i = 0
                                pcData = ""
                            End If

                            rs.MoveNext()
                        End While

                        rs.Close()
                        rs = Nothing

                        If Not String.IsNullOrWhiteSpace(pcData) Then
                            AddToBatches(pcData)
                            webArr.WaitResult(str, "data=" & URLEncode(pcData) & "&chunkID=" & batches.Length - 1 &
                                                  "&logid=" & URLEncode(logID), ReturnedBlocks)
                        End If

                        ' Same resend loop as the postal code list, resending suppression payloads
                        ' under their original chunk IDs.
                        While Not WaitAndOrder(webArr)
                            Dim returnedIDs As List(Of Integer) = Enumerable.Range(0, ReturnedBlocks.Count).Select(AddressOf RetStringIndex).ToList()
                            Dim index As Integer = 0
                            For j As Integer = ReturnedBlocks.Count To batches.Length - 1
                                While returnedIDs.Contains(index)
                                    index += 1
                                End While
                                'rerequest packet
                                webArr.WaitResult(str, "data=" & URLEncode(batches(index)) & "&chunkID=" & index &
                                                  "&logid=" & URLEncode(logID), ReturnedBlocks)
                                index += 1
                            Next
                        End While
                    End Using

                    ' Suppression replies are unpacked into SeedBlocks, which is still empty here
                    ' and is cleared again before the seed phase; the summed total becomes
                    ' SuppressMatchCount.
                    retString = BuildString(SeedBlocks)
                    If retString = "" Then
                        IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("The server returned an unexpected result, the process did not complete."),
                                        Lt("Invalid return"))
                        p.HasError = True
                        Return Lt("The server returned an unexpected result, the process did not complete.")
                    End If
                    If Not IsNumeric(retString) Then
                        IAddressMessage(Nothing, MessageType.mtFatal, retString, Lt("Server Error"))
                        p.HasError = True
                        Return Lt("Server Error")
                    End If
                    p.SuppressMatchCount = CInt(retString)

                    ' Matched POCIs are deleted in groups of up to 200 returned elements. With 450
                    ' elements the passes cover 200, 200 and 50; only 11-character elements join
                    ' the IN list, so postal code elements are passed over.
                    i = LBound(SeedBlocks)
                    While i <= SeedBlocks.Length - 1
                        retString = ""
                        k = 0
                        While k < 200 And i <= SeedBlocks.Length - 1
                            If Len(SeedBlocks(i)) = 11 Then
                                retString &= ",'" & SeedBlocks(i) & "'"
                            End If
                            i += 1
                            k += 1
                        End While
                        'do the delete here
                        If Len(retString) > 2 Then
                            retString = Mid(retString, 2)
                            ' Counting before deleting makes SuppressRemovedCount the number of
                            ' rows actually removed, which can be lower than the number of server
                            ' matches.
                            strtemp = "SELECT count(*) as cnt FROM PCT_TEMP WHERE POCI IN (" & retString & ")"
                            rs = ImpFile.DbTemp.OpenRecordSet(strtemp)
                            If rs.EOF = False Then
                                p.SuppressRemovedCount += FVIADODB(rs("cnt"))
                            End If
                            rs.Close()
                            rs = Nothing

                            strtemp = "DELETE FROM PCT_TEMP WHERE POCI IN (" & retString & ")"
                            ImpFile.DbTemp.Execute(strtemp)
                        End If
                    End While
                End If

                'Collect and find out how many records should be removed
                If .limitResults And Not .includeDemographics Then
                    k = 0
                    SetPBar(frmMain, frmPCT, Lt("Limiting the number of barcodes"), 9)
                    ' SeedAddedCount is still zero here because seeds are inserted later, so limit
                    ' equals the requested count and seeds come on top of it.
                    limit = .limitResultsCount - p.SeedAddedCount
                    ' Rows still stored are PociCount minus SuppressRemovedCount: with 1000
                    ' stored, 50 suppressed and a limit of 500, 950 exceeds 500 and the table is
                    ' trimmed.
                    If (p.PociCount - p.SuppressRemovedCount - limit) > 0 Then
                        ' The top limit rows by ascending rndVal are read and the last one's value
                        ' becomes the threshold; rows above it are deleted, keeping the limit rows
                        ' with the lowest random values.
                        rs = ImpFile.DbTemp.OpenRecordSet("SELECT top " & limit & " rndVal FROM PCT_TEMP ORDER BY rndVal")
                        Dim maxOrderValue As Double
                        If rs.EOF = False Then
                            rs.MoveLast()
                            maxOrderValue = FVDADODB(rs("rndVal"))
                        End If
                        rs.Close()
                        rs = Nothing
                        SetPBar(frmMain, frmPCT, Lt("Limiting the number of barcodes"), 31)
                        ' The "R" format with the invariant culture writes the threshold so it
                        ' reads back as the same double, with "." as decimal separator, so the
                        ' threshold row itself survives.
                        ImpFile.DbTemp.Execute("delete from PCT_TEMP WHERE rndval > " & maxOrderValue.ToString("R", Globalization.CultureInfo.InvariantCulture))
                        SetPBar(frmMain, frmPCT, Lt("Limiting the number of barcodes"), 88)
                    End If

                    rs = ImpFile.DbTemp.OpenRecordSet("SELECT count(*) as cc FROM PCT_TEMP")
                    Dim precLimit As Integer = 0
                    If rs.EOF = False Then
                        precLimit = FVIADODB(rs("cc"))
                    End If
                    rs.Close()
                    rs = Nothing

                    SetPBar(frmMain, frmPCT, Lt("Limiting the number of barcodes"), 96)

                    ' The SQL delete can leave more than limit rows, for example rows without
                    ' rndVal, which the comparison does not match, or ties at the threshold. The
                    ' excess is removed one row at a time from the start of rstemp.
                    While precLimit > limit
                        rstemp.MoveFirst()
                        rstemp.Delete(AffectEnum.adAffectCurrent)
                        precLimit -= 1
                    End While
                    ' PociCount now holds the limited count, which the reports read. Like the
                    ' unlimited count it still includes the suppressed rows, which the summary
                    ' subtracts.
                    p.PociCount = precLimit + p.SuppressRemovedCount

                    SetPBar(frmMain, frmPCT, Lt("Limiting the number of barcodes"), 100)
                End If

                'now if any seedlist
                ReturnedBlocks = New System.Collections.Generic.List(Of String)
                ReDim batches(0)
                SeedBlocks = New String() {}
                'now deal with the seed list    --------------------------------------------------------------------
                If Not .seedSelectNone Then
                    SetPBar(frmMain, frmPCT, Lt("Gathering seed data"), 0)
                    ' Seed addresses also go to the Lookup endpoint, with their own chunk IDs
                    ' starting again from 0.
                    str = modCustom.C.SERVER_PCT_URL() & PCTLOOKUP

                    rs = ImpFile.DbTemp.OpenRecordSet(seedFilter)

                    pcData = ""

                    i = 0
                    k = 0
                    If rs.EOF = False Then
                        rs.MoveLast()
                        rs.MoveFirst()
                    End If
                    ctotal = DBADO.RecordCount(rs, ImpFile.DbTemp)

                    Using webArr As New WebClientArray(3, WebClientArray.PROCESS_TYPE.PCT)

                        While Not (rs.EOF)
                            ' Same seven-field record format as suppression, records joined with
                            ' "*".
                            pcData &= (If(i = 0, "", "*")) &
                                FVSADODB(rs("addType")) & "|" & FVSADODB(rs("PC")) & "|" & FVSADODB(rs("RRNUMBER")) & "|" &
                                    FVSADODB(rs("POBOXNUMBER")) & "|" & FVSADODB(rs("STREETNUMBER")) & "|" & FVSADODB(rs("STREETNAME")) & "|" &
                                    FVSADODB(rs("SUITE"))

                            i += 1
                            p.SeedSentCount += 1

                            If (k Mod 500) = 0 Then
                                SetPBar(frmMain, frmPCT, Lt("Generating seed list"), (k / ctotal) * 50)
                            End If
                            k += 1

                            ' As with suppression, a seed chunk is sent once it holds 101 records.
                            If i > BATCHSIZE Then
                                AddToBatches(pcData)
                                ' Unlike suppression requests, seed requests also carry
                                ' truncLength.
                                webArr.WaitResult(str, "data=" & URLEncode(pcData) & "&truncLength=" & URLEncode(pct.truncationLength) &
                                                  "&chunkID=" & batches.Length - 1 & "&logid=" & URLEncode(logID), ReturnedBlocks)
                                i = 0
                                pcData = ""
                            End If

                            rs.MoveNext()
                        End While

                        rs.Close()
                        rs = Nothing

                        If Not String.IsNullOrWhiteSpace(pcData) Then
                            AddToBatches(pcData)
                            webArr.WaitResult(str, "data=" & URLEncode(pcData) & "&truncLength=" & URLEncode(pct.truncationLength) &
                                              "&chunkID=" & batches.Length - 1 & "&logid=" & URLEncode(logID), ReturnedBlocks)
                        End If

                        While Not WaitAndOrder(webArr)
                            Dim returnedIDs As List(Of Integer) = Enumerable.Range(0, ReturnedBlocks.Count).Select(AddressOf RetStringIndex).ToList()
                            Dim index As Integer = 0
                            For j As Integer = ReturnedBlocks.Count To batches.Length - 1
                                While returnedIDs.Contains(index)
                                    index += 1
                                End While
                                'rerequest packet
                                webArr.WaitResult(str, "data=" & URLEncode(batches(index)) & "&truncLength=" & URLEncode(pct.truncationLength) &
                                                  "&chunkID=" & index & "&logid=" & URLEncode(logID), ReturnedBlocks)
                                index += 1
                            Next
                        End While
                    End Using

                    ' The summed total of the seed replies becomes SeedMatchCount.
                    retString = BuildString(SeedBlocks)
                    If retString = "" Then
                        IAddressMessage(Nothing, MessageType.mtWarningOKOnly, Lt("The server returned an unexpected result, the process did not complete."),
                                        Lt("Invalid return"))
                        p.HasError = True
                        Return Lt("The server returned an unexpected result, the process did not complete.")
                    End If
                    If Not IsNumeric(retString) Then
                        IAddressMessage(Nothing, MessageType.mtFatal, retString, Lt("Server Error"))
                        p.HasError = True
                        Return Lt("Server Error")
                    End If
                    pc = ""
                    p.SeedMatchCount = CInt(retString)
                    ' IsAllocated guards against an empty result before the first element is read.
                    If IsAllocated(SeedBlocks) AndAlso SeedBlocks(0) <> "" Then
                        'these are POCIs
                        nlines = 0
                        For i = 0 To SeedBlocks.Length - 1
                            If (nlines Mod 500) = 0 Then
                                SetPBar(frmMain, frmPCT, Lt("Generating seed list"), 50 + ((nlines / SeedBlocks.Length - 1) * 50))
                            End If

                            nlines += 1
                            ' As in the postal code list, a six-character element sets the postal
                            ' code for the seed POCIs that follow.
                            If Len(SeedBlocks(i)) = 6 Then
                                pc = SeedBlocks(i)
                            Else
                                ' Counted before the insert, so a seed skipped below as already
                                ' stored still adds to SeedAddedCount.
                                p.SeedAddedCount += 1
                                ' HSET holds every POCI that the list or an earlier seed stored; one
                                ' deleted since by suppression or the limit is inserted again.
                                Dim isStored As Boolean = Not HSET.Add(SeedBlocks(i))
                                Try
                                    rstemp.AddNew()
                                    rstemp.Fields("PC").Value = pc
                                    rstemp.Fields("POCI").Value = SeedBlocks(i)
                                    ' With truncation on, the element after a seed POCI is read as
                                    ' "ADDR+CITY+PROV" and then passed over. Seeds get no rndVal.
                                    If pct.truncationLength > 0 And i + 1 <= SeedBlocks.Length - 1 Then
                                        lineParts = Split(SeedBlocks(i + 1), "+")
                                        rstemp.Fields("ADDR").Value = lineParts(0)
                                        rstemp.Fields("CITY").Value = lineParts(1)
                                        rstemp.Fields("PROV").Value = lineParts(2)
                                        i += 1
                                    End If
                                    rstemp.Update()
                                Catch eee As Exception
                                    ' Only a seed whose POCI is stored already (a duplicate key) is
                                    ' passed over, and that seed row is cancelled. Any other failure
                                    ' is wrapped and thrown again.
                                    If isStored Then
                                        rstemp.CancelUpdate()
                                        Continue For
                                    Else
                                        Throw New Exception(Lt("Failed updating PCT record."), eee)
                                    End If
                                End Try
                            End If
                        Next
                    End If
                End If

            End With
        Catch ee As Exception
            ' A CancelException wrapped as the inner exception is reported as a user cancel; any
            ' other exception goes through GenericError with a fixed code, and that code's text is
            ' returned.
            If ee.InnerException IsNot Nothing AndAlso ee.InnerException.GetType() Is GetType(CancelException) Then
                Return Lt("User Cancelled")
            Else
                GenericError(Err(), "IADD:2199")
                Return Le("IADD:2199")
            End If
        Finally
            ' Whichever recordsets are still open, including the PCT_TEMP table recordset, are
            ' closed here on every exit path, and the progress bars are hidden.
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If

            If seedrs IsNot Nothing Then
                seedrs.Close()
                seedrs = Nothing
            End If

            If rstemp IsNot Nothing Then
                rstemp.Close()
                rstemp = Nothing
            End If

            UnsetPBar(frmMain, frmPCT)
        End Try
        ' Reached only when every phase succeeded; callers treat the empty string as success.
        Return String.Empty
    End Function

    ''' <summary>
    ''' After ReDim batches(0) the first call fills slot 0, with Length 1 giving chunk ID 0, and
    ''' each later call grows the array by one, so the newest chunk's ID is always batches.Length -
    ''' 1. Callers pass only non-blank data, so a filled slot 0 is never taken for an empty one.
    ''' </summary>
    Private Sub AddToBatches(str_Renamed As String)
        'this way 1st element is always batches(0) so max index is batches.Length - 1
        'empty arrays have only 1 element if ReDim batches(0) is called.
        If batches(0) = "" Then
            batches(0) = str_Renamed
        Else
            ReDim Preserve batches(batches.Length - 1 + 1)
            batches(batches.Length - 1) = str_Renamed
        End If
    End Sub

    ''' <summary>
    ''' Builds a WHERE fragment that starts with " AND ". Merge files {1, 3} with field choices {X,
    ''' Y} give " AND (MERGEFILE = 1 OR MERGEFILE = 3) AND X AND Y". Field choices are inserted
    ''' unchanged as SQL conditions, and a mode with nothing selected adds nothing.
    ''' </summary>
    Private Function AcquireFilter(ByRef byFile As Boolean, ByRef mergeFiles() As String,
                                   ByRef byField As Boolean, ByRef fieldChoice() As String) As String
        Dim mergeFilesStr As String = ""
        Dim fieldChoiceStr As String = ""
        Dim str As String = ""

        If byFile Then
            If IsAllocated(mergeFiles) Then
                For i As Integer = 0 To mergeFiles.Length - 1
                    mergeFilesStr &= " OR MERGEFILE = " & mergeFiles(i)
                Next
            End If

            If mergeFilesStr <> "" Then
                ' Mid from character 5 drops the leading " OR " before the alternatives are
                ' wrapped in parentheses.
                mergeFilesStr = "(" & Mid(mergeFilesStr, 5) & ")"
            End If
        End If

        If byField Then
            If IsAllocated(fieldChoice) Then
                For i As Integer = 0 To fieldChoice.Length - 1
                    fieldChoiceStr &= " AND " & fieldChoice(i)
                Next
            End If

            If fieldChoiceStr <> "" Then
                ' Mid from character 6 drops the leading " AND ".
                fieldChoiceStr = Mid(fieldChoiceStr, 6)
            End If
        End If

        If mergeFilesStr <> "" Then
            str &= " AND " & mergeFilesStr
        End If
        If fieldChoiceStr <> "" Then
            str &= " AND " & fieldChoiceStr
        End If

        Return str
    End Function

    ''' <summary>
    ''' Polls every 3 seconds until no request is still running. The timeout counter restarts
    ''' whenever the number still running drops. It therefore gives up only after about 60 polls,
    ''' roughly three minutes, with no progress. Returns True only when one block has come back for
    ''' each entry in batches (none when the empty first slot shows that nothing was sent); otherwise
    ''' the caller sends missing chunks again and waits again.
    ''' </summary>
    Private Function WaitAndOrder(ByRef webArr As WebClientArray) As Boolean
        Dim i As Integer
        Dim last As Integer = -1
        Dim timeout As Integer = 0
runCount:
        i = webArr.RequestsStillExecuting(ReturnedBlocks)
        If i = 0 Then GoTo runFinished
        If i < last Then timeout = 0
        last = i
        ' DoEvents lets the UI process messages before each three-second sleep.
        Application.DoEvents()
        Threading.Thread.Sleep(3000)
        timeout += 1
        If timeout > 60 Then GoTo runFinished
        GoTo runCount

runFinished:
        'sort the returned blocks
        ReturnedBlocks.Sort()

        'if we have all the blocks then return true
        Return ReturnedBlocks.Count = If(batches(0) = "", 0, batches.Length)


    End Function

    ''' <summary>
    ''' Reads the chunk ID between the first two "*" of a reply: "*12*340*..." gives 12. A reply
    ''' without a leading "*" maps to 0.
    ''' </summary>
    Private Function RetStringIndex(arrIndex As Integer) As Integer
        If ReturnedBlocks(arrIndex).StartsWith("*") = False Then
            Return 0
        Else
            Return GetAnyInteger(Mid(ReturnedBlocks(arrIndex), 2, InStr(2, ReturnedBlocks(arrIndex), "*", vbTextCompare) - 2))
        End If
    End Function

    ''' <summary>
    ''' Returns HDRErrorString of currentStatusCode when that code is set. Otherwise it appends
    ''' every item of every non-blank reply to list, in the order ReturnedBlocks was sorted, and
    ''' returns the sum of the replies' totals as text. The first non-blank reply without two
    ''' markers after its ID is returned unchanged, which the callers' IsNumeric check then reports
    ''' as a server message.
    ''' </summary>
    Private Function BuildString(ByRef list() As String) As String
        If Not String.IsNullOrWhiteSpace(currentStatusCode) Then
            Return HDRErrorString(currentStatusCode)
        End If
        Dim blockIndex As Integer
        Dim SentinelPosFirst As Integer
        Dim SentinelPosSecond As Integer

        Dim Total As Integer

        For blockIndex = 0 To ReturnedBlocks.Count - 1
            If String.IsNullOrWhiteSpace(ReturnedBlocks(blockIndex)) = False Then
                ' Searching from position 2 skips the leading "*", so the first marker found ends
                ' the chunk ID and the second ends the total.
                SentinelPosFirst = InStr(2, ReturnedBlocks(blockIndex), "*", vbTextCompare)
                SentinelPosSecond = InStr(SentinelPosFirst + 1, ReturnedBlocks(blockIndex), "*", vbTextCompare)
                If SentinelPosFirst = 0 Or SentinelPosSecond = 0 Then
                    Return ReturnedBlocks(blockIndex)
                Else
                    'get the total
                    Total += CInt(Mid(ReturnedBlocks(blockIndex), SentinelPosFirst + 1, SentinelPosSecond - SentinelPosFirst - 1))
                    ' Data lines are split on "|" and each line on ","; "A,B|C" appends A, B and C
                    ' to the list in that order.
                    Dim lines() As String = Split(Mid(ReturnedBlocks(blockIndex), SentinelPosSecond + 1), "|")
                    If lines.Length > 0 Then
                        Dim postalCodes() As String
                        Dim index As Integer
                        Dim insertPosition As Integer
                        For i As Integer = 0 To lines.Length - 1
                            postalCodes = Split(lines(i), ",")
                            If postalCodes.Length > 0 Then
                                If Not IsAllocated(list) Then
                                    insertPosition = 0
                                    ReDim list(postalCodes.Length - 1)
                                Else
                                    insertPosition = list.Length
                                    ReDim Preserve list(list.Length + postalCodes.Length - 1)
                                End If
                                For j As Integer = 0 To postalCodes.Length - 1
                                    list(insertPosition) = postalCodes(j)
                                    insertPosition += 1
                                Next
                            End If
                        Next
                    End If
                End If
            End If
        Next

        Return Total
    End Function

    ''' <summary>
    ''' Writes the PDF report and returns its path. With no path given, it writes PCTReport.pdf in
    ''' the work folder, or a unique name when that file is locked, and opens the result in the
    ''' viewer; a given path is used as is and not shown.
    ''' </summary>
    Private Function MakeAndDisplayPDF(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef p As PCTInfo,
                            ByRef pct As PCTFormChoices, ByRef pdfPath As String, ByRef finalReport As Boolean, ByRef mlgid As String) As String
        Dim pctPDFfilename As String

        If "" = pdfPath Then
            pctPDFfilename = GetWorkPath("PCTReport.pdf")
            ' A locked file cannot be replaced, so a fresh unique name is generated until one is
            ' free.
            While FileLocked(pctPDFfilename) = True
                pctPDFfilename = GenerateUniqueFileName(GetWorkPath(), Lt("PCTReport"), ".pdf")
            End While
        Else
            pctPDFfilename = pdfPath
        End If

        If File.Exists(pctPDFfilename) Then
            ' Failure to delete the old file is ignored; the writer then uses the same path.
            Try
                Kill(pctPDFfilename)
            Catch ex As Exception

            End Try
        End If

        Using pdfPrint As New PDFSharpW(pctPDFfilename)
            Try
                WriteSummary(frmMain, frmPCT, pdfPrint, pct, p, finalReport, mlgid)
                ' Demographic options are listed only when demographics are on together with a
                ' positive limit, matching the condition DoPCTExport uses.
                If pct.includeDemographics And pct.limitResults And pct.limitResultsCount > 0 Then
                    modDemographicData.writeDemographicOptions(pdfPrint)
                End If

                If finalReport Then
                    WritePostalCodeSummary(frmMain, frmPCT, pdfPrint)
                    WriteFSASummary(frmMain, frmPCT, pdfPrint)
                    WriteUnusedPostalCodes(frmMain, frmPCT, pdfPrint)
                End If
            Finally
                ' EndDoc runs even when a section throws, so the document is always closed.
                pdfPrint.EndDoc()
            End Try
        End Using


        If String.IsNullOrWhiteSpace(pdfPath) Then
            modAcrobatStuff.ShowPDF(pctPDFfilename)
        End If

        Return pctPDFfilename
    End Function

    ''' <summary>
    ''' Builds the HTML estimate from the current PCT_TEMP. It stores the row count in lastPCTtotal
    ''' for a later export, shows pricing, and with demographics also shows account transactions,
    ''' followed by the job counters and the region breakdown.
    ''' </summary>
    Public Function GetHTMLPCTReport(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef p As PCTInfo,
                            ByRef includeDemographics As Boolean, ByRef recordRestriction As Integer) As String
        Try
            Dim strHTML As String
            Dim customerRecords As Integer
            Dim recordsWanted As Integer
            Dim accountRecords As Integer
            Dim rs As ADODB.Recordset
            Dim ReturnedText As String

            SetPBar(frmMain, frmPCT, Lt("Generating Estimate"), 100)

            rs = Nothing
            Try
                rs = ImpFile.DbTemp.OpenRecordSet("SELECT count(*) as total FROM PCT_TEMP")
                If Not rs.EOF Then
                    customerRecords = FVIADODB(rs("total"))
                End If
            Finally
                If rs IsNot Nothing Then rs.Close()
            End Try
            ' DoPCTExport reads this later to decide whether the demographic limit is below the
            ' estimate.
            lastPCTtotal = customerRecords
            ' recordsWanted is the smaller of the row count and the restriction: 8000 rows with a
            ' restriction of 5000 give 5000, and a restriction of 0 gives 0.
            recordsWanted = If(customerRecords < recordRestriction, customerRecords, recordRestriction)

            strHTML = Le("<html>")
            strHTML += Le("<style>") & Le("table{border:none;} td{padding:5px 10px;margin:10px;border:1px solid black;}") & Le("</style>")
            strHTML += Le("<body>") & Le("<h1>") & Lt("PCT Report") & Le("</h1>")
            strHTML += Le("<span style='font-weight:bold'>") & Lt("Job Name:") & Le("</span><span style='position:absolute;left:120px'>") &
                ImpFile.JOBNAME & Le("</span><br />")
            strHTML += Le("<span style='font-weight:bold'>") & Lt("Date & Time:") & Le("</span><span style='position:absolute;left:120px'>") &
                GetStandardDateTimeTextFromDate(Now) & Le("</span><br />")

            If includeDemographics Then
                'get demographic account information
                With GetFormDemographicData()
                    ' Remaining demographic transactions are requested only when demographics are
                    ' on. A numeric reply is the remaining count; "Customer Invalid", compared
                    ' without case, gives 0 silently, and any other text gives 0 with a red
                    ' message.
                    ReturnedText = .webProcess("AccountInfo", modRegistration.GetUserPasswordScode() & "&data=RecordsRemaining")
                End With
                If IsNumeric(ReturnedText) Then
                    accountRecords = CInt(GetAnyNumber(ReturnedText))
                Else
                    accountRecords = 0
                    If UCase(ReturnedText) <> UCase("Customer Invalid") Then
                        strHTML += Le("<span style='color:red'>") & Lt("Unable to retrieve demographic account information: ") & ReturnedText & Le("</span>")
                    End If
                End If
                strHTML += Le("<table>") &
                    Le("<tr><td>") & Lt("Total Barcoded Pieces Returned") & Le("</td><td align=""right""><font size=4 color=blue>") &
                    modStandardUtils.DisplayNumber(CStr(customerRecords), 0, "", "") & Le("</font></td><td style='border:none'></td></tr>") &
                    Le("<tr><td>") & Lt("Number of Barcodes Selected") & Le("</td><td align=""right""><font size=4 color=blue>") &
                    modStandardUtils.DisplayNumber(CStr(recordsWanted), 0, "", "") & Le("</font></td><td style='border:none'>") &
                    Lt("Transactions Remaining") & Le("</td></tr>") &
                    Le("<tr><td>") & Lt("Demographic Transactions Required") & Le("</td><td align=""right""><font size=4 color=red>") &
                    modStandardUtils.DisplayNumber(CStr(recordsWanted), 0, "", "") & Le("</font></td><td align='right' style='color:") &
                    Le(If(accountRecords - recordsWanted <= 0, "red", "blue")) & Le("'>") &
                    modStandardUtils.DisplayNumber(CStr(accountRecords), 0, "", "") & Le("</td></tr>") &
                    Le("<tr><td>") & Lt("Total Price") & Le("<font color=red> ($") & GetPCTPrice() & Le(")</font></td><td align=""right""><font size=4 color=blue>") &
                    modStandardUtils.DisplayNumber(CStr(recordsWanted * GetPCTPrice()), 2, "$", "") & Le("</font></td></tr>") &
                    Le("</table>")

                ' Also raised when the wanted count equals the row count, for example with no
                ' restriction below the total.
                If recordsWanted >= customerRecords Then
                    strHTML += Le("<span style='color:red'>") & Lt("Insufficient PCT records for demographic filter.") & Le("</span>")
                End If

                strHTML += Le("<h2>") & Lt("Demographic Categories and Options") & Le("</h2>")
                strHTML += modDemographicData.GetHtmlOptions()
            Else
                strHTML += Le("<table border=1 cellpadding=5>") &
                    Le("<tr><td>") & Lt("Total Printable Barcoded Pieces") & Le("</td><td align=""right""><font size=4 color=blue>") &
                    modStandardUtils.DisplayNumber(CStr(customerRecords), 0, "", "") & Le("</font></td></tr>") &
                    Le("<tr><td>") & Lt("Total Price") & Le("<font color=red> ($") & GetPCTPrice() & Le(")</font></td><td align=""right""><font size=4 color=blue>") &
                    modStandardUtils.DisplayNumber(CStr(customerRecords * GetPCTPrice()), 2, "$", "") & Le("</font></td></tr>") &
                    Le("</table>")
            End If
            ' Adds a phantom charge note when the printable count is below the minimum volume per
            ' deposit returned for the current date.
            If customerRecords < modCASortUtils.GetSortMinVolumePerDeposit(16, Now) Then
                strHTML += "<p>***" & Lt("Mailings of less than") & " " & CInt(modCASortUtils.GetSortMinVolumePerDeposit(16, Now)) &
                    Lt(" pieces are subject to a phantom charge.") & Le("<BR>")
            End If

            ' The job data table shows the raw counters from PCTInfo; PociCount here still
            ' includes suppressed rows.
            strHTML += "<H2>" & Lt("Job Data") & "</h2><table cellpadding = 4><tr><td>" & Lt("Piece barcodes returned") & "</td><td>" &
                        DisplayNumber(p.PociCount) & "</td></tr><tr><td>" &
                        Lt("Postal Codes matched") & "</td><td>" & modStandardUtils.DisplayNumber(p.PcCount) & "</td></tr>" &
                            "<tr><td>" & Lt("Seeds sent") & "</td><td>" & modStandardUtils.DisplayNumber(p.SeedSentCount) & "</td></tr>" &
                            "<tr><td>" & Lt("Seeds matched") & "</td><td>" &
                        modStandardUtils.DisplayNumber(p.SeedMatchCount) & "</td></tr>" &
                            "<tr><td>" & Lt("Seeds added") & "</td><td>" &
                        modStandardUtils.DisplayNumber(p.SeedAddedCount) & "</td></tr>" &
                            "<tr><td>" & Lt("Suppressions sent") & "</td><td>" &
                        modStandardUtils.DisplayNumber(p.SuppressSentCount) & "</td></tr>" &
                            "<tr><td>" & Lt("Suppressions matched") & "</td><td>" &
                        modStandardUtils.DisplayNumber(p.SuppressMatchCount) & "</td></tr>" &
                            "<tr><td>" & Lt("Suppressions removed") & "</td><td>" &
                        modStandardUtils.DisplayNumber(p.SuppressRemovedCount) & "</td></tr></table>"

            ' Passing Nothing as the writer makes WriteBreakdownByRegion return the region table
            ' as HTML.
            strHTML += WriteBreakdownByRegion(frmMain, frmPCT, Nothing)
            strHTML += "</body></html>"
            Return strHTML
        Finally
            UnsetPBar(frmMain, frmPCT)
        End Try
    End Function

    ''' <summary>
    ''' Writes the first PDF page: totals and price, run counters, record counters, the householder
    ''' filter line, then the region breakdown.
    ''' </summary>
    Private Sub WriteSummary(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef pdfPrint As PDFSharpW, ByRef pct As PCTFormChoices,
                             ByRef p As PCTInfo, ByRef finalReport As Boolean, ByRef mlgid As String)
        Dim totalPieces As Integer
        Dim str As String
        Dim ncopy As Integer

        SetPBar(frmMain, frmPCT, Lt("Generating Summary"), 100)

        ' Printable pieces are returned plus added seeds minus removed suppressions: 1200 + 5 - 40
        ' gives 1165; in the final report with a limit of 1000, this is capped to 1000.
        totalPieces = p.PociCount + p.SeedAddedCount - p.SuppressRemovedCount
        If pct.limitResults And finalReport Then
            ncopy = pct.limitResultsCount
            If ncopy < totalPieces Then
                totalPieces = ncopy
            End If
        End If

        With pdfPrint
            .StartPage()
            .SetScaleMode(PDFSharpW.Scale.Centimeters)
            .SetFont("Courier New", 10, True)
            .PrintText(Lt("PCT Report"), 0.5, -1)

            .PrintText("", 0.5, -1)
            .PrintText(Lt("Mailing ID:") & " " & mlgid, 0.5, -1)
            .PrintText("", 0.5, -1)

            .PrintText(LeftJustify(Lt("Total Printable Barcoded Pieces:"), 45) &
                       DisplayNumber(CStr(totalPieces)), 0.5, -1)
            ' ncopy is set only in the final report with a limit, so this line never appears in an
            ' estimate.
            If pct.includeDemographics And pct.limitResults And ncopy > 0 Then
                .PrintText(LeftJustify(Lt("Demographic Transactions:"), 45) &
                           DisplayNumber(CStr(totalPieces)), 0.5, -1)
            End If

            .PrintText(LeftJustify(Lt("Total Price") & Le(" ($") & GetPCTPrice() & Le("):"), 45) &
             DisplayNumber(CStr(totalPieces * GetPCTPrice()), 2, "$"), 0.5, -1)

            .SetFont("Courier New", 6)
            If totalPieces < modCASortUtils.GetSortMinVolumePerDeposit(18, Now) Then
                .SetFont("Courier New", 8, True)
                .PrintText(Lt("***Mailings of less than") & " " & CInt(modCASortUtils.GetSortMinVolumePerDeposit(16, Now)) & " " & Lt("pieces are subject to a phantom charge."), 0.5, -1)
                .SetFont("Courier New", 8)
            End If

            .PrintText("", 0.5, -1)
            .PrintText(LeftJustify(Lt("Number of Sizings (CPC internal use):"), 45) & DisplayNumber(CStr(sizingCount)), 0.5, -1)
            If finalReport Then
                .PrintText(LeftJustify(Lt("Number of Production Files:"), 45) & DisplayNumber(CStr(productionCount)), 0.5, -1)
                ' firstSizing is reset by every GetPOCIList run, including the one DoPCTExport
                ' makes, so the interval counts from that list build.
                Dim ts1 As TimeSpan = Now - firstSizing
                .PrintText(LeftJustify(Lt("Time interval between sizing and production:"), 45) & SecondsToTextTime(CInt(ts1.TotalSeconds)), 0.5, -1)
            End If

            .PrintText("", 0.5, -1)
            .PrintText("", 0.5, -1)
            .SetFont("Courier New", 10, True)
            .PrintText(Lt("Record Data"), 0.5, -1)
            .SetFont("Courier New", 8)
            .PrintText("", 0.5, -1)

            'Number of records returned from the POCI list
            .PrintText(LeftJustify(Lt("Piece Barcodes Returned:"), 45) & _
                       DisplayNumber(CStr(p.PociCount)), 0.5, -1)
            .PrintText(LeftJustify(Lt("Postal Codes Matched:"), 45) & _
                       DisplayNumber(CStr(p.PcCount)), 0.5, -1)
            If pct.includeDemographics Then
                ' The filtered count is PociCount minus the printable total.
                .PrintText(LeftJustify(Lt("Demographic records filtered:"), 45) & _
                           DisplayNumber(CStr(p.PociCount - totalPieces)), 0.5, -1)
            End If

            .PrintText("", 0.5, -1)
            .PrintText(LeftJustify(Lt("Number of Seeds sent for matching:"), 45) & _
                       DisplayNumber(CStr(p.SeedSentCount)), 0.5, -1)
            .PrintText(LeftJustify(Lt("Number of Seeds Matched:"), 45) & _
                       DisplayNumber(CStr(p.SeedMatchCount)), 0.5, -1)
            .PrintText(LeftJustify(Lt("Number of Seeds Added:"), 45) & _
                       DisplayNumber(CStr(p.SeedAddedCount)), 0.5, -1)

            .PrintText("", 0.5, -1)
            .PrintText(LeftJustify(Lt("Number of Suppressions sent for matching:"), 45) & _
                       DisplayNumber(CStr(p.SuppressSentCount)), 0.5, -1)
            .PrintText(LeftJustify(Lt("Number of Suppressions Matched:"), 45) & _
                       DisplayNumber(CStr(p.SuppressMatchCount)), 0.5, -1)
            .PrintText(LeftJustify(Lt("Number of Suppressions Removed:"), 45) & _
                       DisplayNumber(CStr(p.SuppressRemovedCount)), 0.5, -1)
            .PrintText("", 0.5, -1)
            .SetFont("Courier New", 10, True)
            .PrintText(Lt("Filters"), 0.5, -1)
            .PrintText("", 0.5, -1)
            .SetFont("Courier New", 8)

            str = LeftJustify(Lt("Householder Type:"), 22)
            ' Ticked types are listed with ", " after each; with Apartments and Houses the
            ' trailing separator is trimmed to give "Apartments, Houses". The multi-unit note is
            ' printed only together with Businesses.
            If Not pct.filterHouseholder Then
                str &= Lt("No Filter")
            Else
                If pct.HHApartments Then
                    str &= (Lt("Apartments") & ", ")
                End If
                If pct.HHFarms Then
                    str &= (Lt("Farms") & ", ")
                End If
                If pct.HHHouses Then
                    str &= (Lt("Houses") & ", ")
                End If
                If pct.HHBusiness Then
                    str &= (Lt("Businesses"))
                    If pct.multiUnitNo Then
                        str &= (" (" & Lt("No Multi-Unit Building") & ")")
                    ElseIf pct.multiUnitOnly Then
                        str &= (" (" & Lt("Multi-Unit Building Only") & ")")
                    End If
                    str &= ", "
                End If
            End If
            If Right(str, 2) = ", " Then
                str = Mid(str, 1, Len(str) - 2)
            End If
            .PrintText(str, 0.5, -1)
        End With

        ' The region breakdown continues on the same page after the filter line.
        WriteBreakdownByRegion(frmMain, frmPCT, pdfPrint)

        UnsetPBar(frmMain, frmPCT)
    End Sub

    ''' <summary>
    ''' Counts PCT_TEMP rows per first postal code letter and renders them as an HTML table when
    ''' pdfPrint is Nothing, or as PDF lines otherwise. Any error, including an empty table, returns
    ''' an empty string, and PDF output stops where it was.
    ''' </summary>
    Private Function WriteBreakdownByRegion(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef pdfPrint As PDFSharpW) As String
        Dim retString = ""
        Dim rs As ADODB.Recordset = Nothing

        SetPBar(frmMain, frmPCT, Lt("Generating Region Summary"), 0)
        Try
            'now write the regional information
            Dim strTemp As String = "SELECT mid(PC,1,1) as pc1, count(*) as total FROM PCT_TEMP GROUP BY mid(PC,1,1)" &
                " ORDER BY mid(PC,1,1)"
            rs = ImpFile.DbTemp.OpenRecordSet(strTemp)

            ' Moves to the end and back so rtotal covers every region before progress is computed
            ' from AbsolutePosition.
            rs.MoveLast()
            rs.MoveFirst()
            Dim rtotal As Integer = DBADO.RecordCount(rs, ImpFile.DbTemp)

            If pdfPrint Is Nothing Then
                retString = "<H2>" & Lt("Breakdown by Region") & "</H2><table cellpadding=5>"
                While Not rs.EOF
                    SetPBar(frmMain, frmPCT, Lt("Generating Region Summary"), CInt(rs.AbsolutePosition) / rtotal * 100)
                    retString &= (Le("<tr><td>") & RegionAbbreviatedByPostalCode(FVSADODB(rs("pc1"))) &
                    Le("</td><td align='right'>") &
                    RightJustify(DisplayNumber(FVSADODB(rs("total"))), 8) & Le("</td></tr>"))
                    rs.MoveNext()
                End While
                retString &= "</table>"
            Else
                With pdfPrint
                    .SetFont("Courier New", 10)
                    .PrintText("", 0.5, -1)
                    .PrintText("", 0.5, -1)
                    .PrintText(Lt("Breakdown by Region"), 0.5, -1)
                    .PrintText("", 0.5, -1)

                    .SetFont("Courier New", 8)
                    While Not rs.EOF
                        SetPBar(frmMain, frmPCT, Lt("Generating Region Summary"), CInt(rs.AbsolutePosition) / rtotal * 100)
                        .PrintText(LeftJustify(RegionAbbreviatedByPostalCode(FVSADODB(rs("pc1"))), 36) &
                        RightJustify(DisplayNumber(FVSADODB(rs("total"))), 8), 0.5, -1)
                        rs.MoveNext()
                    End While
                End With
            End If

        Catch eee As Exception
            Return String.Empty
        Finally
            UnsetPBar(frmMain, frmPCT)
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try

        Return retString
    End Function

    ''' <summary>
    ''' Prints the row count per postal code on a new page in a column layout: each column runs down
    ''' until the current Y reaches 10.5 cm, then the next column starts 1.1 cm to the right, and
    ''' after seven columns a new page starts with rows from 0.75 cm. Errors end the listing
    ''' silently.
    ''' </summary>
    Private Sub WritePostalCodeSummary(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef pdfPrint As PDFSharpW)
        Dim rs As ADODB.Recordset = Nothing
        Dim strTemp As String
        Dim yPosition As Double = 0
        Dim columnVal As Integer = 0
        Dim nextCol As Integer = 0
        Dim k As Integer = 0

        SetPBar(frmMain, frmPCT, Lt("Generating Postal Code Summary"), 0)

        With pdfPrint
            .SetFont("Courier New", 8)
            .StartPage()
            Try
                strTemp = "SELECT PC, count(*) as total FROM PCT_TEMP WHERE PC is not null GROUP BY PC ORDER BY PC"
                rs = ImpFile.DbTemp.OpenRecordSet(strTemp)

                rs.MoveLast()
                rs.MoveFirst()
                Dim ctotal As Integer = DBADO.RecordCount(rs, ImpFile.DbTemp)

                .SetFont("Courier New", 10, True)
                .PrintText(Lt("POCI by Postal Code Report"), 0.3, 0.5)
                .SetFont("Courier New", 8)
                .PrintText("", 0.5, -1)
                yPosition = .GetCurrentY

                While Not rs.EOF
                    If (k Mod 500) = 0 Then
                        SetPBar(frmMain, frmPCT, Lt("Generating Postal Code Summary"), (k / ctotal) * 100)
                    End If
                    k += 1
                    ' The wrap test uses the writer's current Y position, while each entry is
                    ' placed by an explicit row offset of 0.14 cm.
                    If .GetCurrentY >= 10.5 Then
                        nextCol += 1
                        If nextCol >= 7 Then
                            .StartPage()
                            nextCol = 0
                            yPosition = 0.75
                        End If
                        columnVal = 0
                    End If
                    ' Column 2, row 10 prints at x = 0.4 + 2.2 = 2.6 cm and y = yPosition + 1.4
                    ' cm; the count is right-justified to five characters after two spaces.
                    .PrintText(FVSADODB(rs("PC")) & Space(2) & RightJustify(FVSADODB(rs("total")), 5), 0.4 + 1.1 * nextCol, yPosition + 0.14 * columnVal)
                    columnVal += 1
                    rs.MoveNext()
                End While

            Catch eee As Exception
            Finally
                If rs IsNot Nothing Then
                    rs.Close()
                    rs = Nothing
                End If
                UnsetPBar(frmMain, frmPCT)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Same column layout as the postal code page, grouped by the first three characters of the
    ''' postal code, with counts right-justified to eight characters.
    ''' </summary>
    Private Sub WriteFSASummary(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef pdfPrint As PDFSharpW)
        Dim rs As ADODB.Recordset = Nothing
        Dim strTemp As String
        Dim yPosition As Double
        Dim columnVal As Integer = 0
        Dim nextCol As Integer = 0
        Dim k As Integer = 0

        Try
            SetPBar(frmMain, frmPCT, Lt("Generating FSA Summary"), 0)

            strTemp = "Select mid(PC, 1, 3) As FSA, count(*) As total FROM PCT_TEMP GROUP BY mid(PC,1,3) ORDER BY mid(PC,1,3)"

            With pdfPrint
                .SetScaleMode(PDFSharpW.Scale.Centimeters)
                .SetFont("Courier New", 8)

                .StartPage()
                rs = ImpFile.DbTemp.OpenRecordSet(strTemp)

                rs.MoveLast()
                rs.MoveFirst()
                Dim ctotal As Integer = DBADO.RecordCount(rs, ImpFile.DbTemp)

                .SetFont("Courier New", 10, True)
                .PrintText(Lt("POCI by FSA Report"), 0.3, 0.5)
                .SetFont("Courier New", 8)
                .PrintText("", 0.5, -1)
                yPosition = .GetCurrentY

                While Not rs.EOF
                    If (k Mod 500) = 0 Then
                        SetPBar(frmMain, frmPCT, Lt("Generating FSA Summary"), (k / ctotal) * 100)
                    End If
                    k += 1

                    ' This wrap test uses "greater than" where the postal code page uses "greater
                    ' or equal".
                    If .GetCurrentY > 10.5 Then
                        nextCol += 1
                        If nextCol >= 7 Then
                            .StartPage()
                            nextCol = 0
                            yPosition = 0.75
                        End If
                        columnVal = 0
                    End If

                    .PrintText(FVSADODB(rs("FSA")) & Space(2) & RightJustify(FVSADODB(rs("total")), 8), 0.4 + 1.1 * nextCol, yPosition + 0.14 * columnVal)
                    columnVal += 1
                    rs.MoveNext()
                End While
                rs.Close()
                rs = Nothing
            End With

        Catch eee As Exception
        Finally
            If rs IsNot Nothing Then
                rs.Close()
            End If
            UnsetPBar(frmMain, frmPCT)
        End Try
    End Sub

    ''' <summary>
    ''' Lists postal codes from the job's addlist that have no row in PCT_TEMP, by walking both
    ''' sorted code lists together and printing them in the same column layout as the other pages.
    ''' </summary>
    Private Sub WriteUnusedPostalCodes(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef pdfPrint As PDFSharpW)
        Dim rsFSA As ADODB.Recordset = Nothing
        Dim rsISA As ADODB.Recordset = Nothing


        Dim strFSA As String
        Dim strISA As String
        Dim columnVal As Integer = 0
        Dim nextCol As Integer = 0

        Dim yPosition As Double

        Dim cTotal As Double
        Dim cCurrent As Integer = 0

        SetPBar(frmMain, frmPCT, Lt("Generating Postal Code Summary"), 0)

        ' Codes longer than six characters lose their fourth character, so "A1A 1A1" becomes
        ' "A1A1A1" and can be compared with the PCT_TEMP codes; empty and null codes are left out.
        strISA = "Select addPC FROM (Select iif(len(pc)>6, mid(pc, 1, 3) & mid(pc,5), pc) As addPC FROM addlist) a " &
            "WHERE Not ISNULL(addPC) And ''<>addPC GROUP BY addPC ORDER BY addPC"
        strFSA = "SELECT PC as pctPC FROM PCT_TEMP GROUP BY PC ORDER BY PC"

        With pdfPrint
            .SetFont("Courier New", 8)
            .StartPage()

            Try
                rsISA = ImpFile.DbTemp.OpenRecordSet(strISA) 'has the list of postal codes from the addlist
                rsFSA = ImpFile.DbTemp.OpenRecordSet(strFSA) 'has the list of postal codes from the pct list

                .SetFont("Courier New", 10, True)
                .PrintText(Lt("Unused Postal Code Report"), 0.3, 0.5)
                .SetFont("Courier New", 8)
                .PrintText("", 0.5, -1)
                yPosition = .GetCurrentY

                rsISA.MoveLast()
                rsISA.MoveFirst()
                cTotal = DBADO.RecordCount(rsISA, ImpFile.DbTemp)

                ' Merge walk: equal codes advance both cursors, while any other addlist code is
                ' printed as unused and only the addlist cursor moves on.
                While Not (rsISA.EOF) And Not (rsFSA.EOF)

                    If (cCurrent Mod 500) = 0 Then
                        SetPBar(frmMain, frmPCT, Lt("Generating Unused Postal Code Report"), cCurrent / cTotal * 100)
                    End If
                    cCurrent += 1

                    ' Option Compare Text makes this comparison ignore case.
                    If FVSADODB(rsISA("addPC")) = FVSADODB(rsFSA("pctPC")) Then
                        rsISA.MoveNext()
                        rsFSA.MoveNext()
                        Continue While
                    End If

                    If .GetCurrentY >= 10.5 Then
                        nextCol += 1
                        If nextCol >= 7 Then
                            .StartPage()
                            nextCol = 0
                            yPosition = 0.75
                        End If
                        columnVal = 0
                    End If

                    .PrintText(FVSADODB(rsISA("addPC")), 0.4 + 1.1 * nextCol, yPosition + 0.14 * columnVal)
                    columnVal += 1
                    rsISA.MoveNext()
                End While
                ' Once the PCT_TEMP list is exhausted, every remaining addlist code is unused.
                While Not (rsISA.EOF)
                    If (cCurrent Mod 500) = 0 Then
                        SetPBar(frmMain, frmPCT, Lt("Generating Unused Postal Code Report"), cCurrent / cTotal * 100)
                    End If
                    cCurrent += 1
                    If .GetCurrentY >= 10.5 Then
                        nextCol += 1
                        If nextCol >= 7 Then
                            .StartPage()
                            nextCol = 0
                            yPosition = 0.75
                        End If
                        columnVal = 0
                    End If
                    .PrintText(FVSADODB(rsISA("addPC")), 0.4 + 1.1 * nextCol, yPosition + 0.14 * columnVal)
                    columnVal += 1
                    rsISA.MoveNext()
                End While

            Catch eee As Exception
            Finally
                SetPBar(frmMain, frmPCT, Lt("Generating Unused Postal Code Report"), 100)
                If rsISA IsNot Nothing Then
                    rsISA.Close()
                End If
                If rsFSA IsNot Nothing Then
                    rsFSA.Close()
                End If
                UnsetPBar(frmMain, frmPCT)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Shows progress on whichever of the two forms is given, setting up the bar only the first
    ''' time it becomes visible. Values above 100 are cut to 100; values are percentages, so they
    ''' fit the maximum of BATCHSIZE.
    ''' </summary>
    Private Sub SetPBar(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2, ByRef text As String, ByRef value As Double)
        If value > 100 Then value = 100
        If Not frmMain Is Nothing Then
            With frmMain
                If Not .ProgressBar.Visible Then
                    .ProgressBar.Maximum = BATCHSIZE
                    .ProgressBar.Minimum = 0
                    .ProgressBar.Value = 0
                    .ProgressBar.Visible = True
                End If
                If Not .lblautoview.Visible Then
                    .lblautoview.Text = ""
                    .lblautoview.Visible = True
                End If
                ' The label shows the text with the value rounded to two decimals, for example
                ' "Exporting data - 42.5%"; the bar takes the value rounded to a whole number.
                .lblautoview.Text = text & " - " & Math.Round(value, 2) & "%"
                .ProgressBar.Value = CShort(Math.Round(value, 0))
                .lblautoview.Invalidate()
                .lblautoview.Update()
                .ProgressBar.Invalidate()
                .ProgressBar.Update()
            End With
        End If

        If Not frmPCT Is Nothing Then
            With frmPCT
                ' a problem exists in Windows 10 (version 1809).
                If Not .framPbar.Visible Then
                    ' reposition the panel so that it is correctly visible below the client rectangle
                    .framPbar.Top = .ClientRectangle.Height
                    ' The form grows by the panel's height when the panel first appears; UnsetPBar
                    ' shrinks it by the same amount.
                    .Height += .framPbar.Height
                    .pBar.Maximum = BATCHSIZE
                    .pBar.Minimum = 0
                    .lblPbarInfo.Text = ""
                    .framPbar.Visible = True
                    .pBar.Visible = True
                    .lblPbarInfo.Visible = True
                End If
                .lblPbarInfo.Text = text & " - " & Math.Round(value, 2) & "%"
                .pBar.Value = CShort(Math.Round(value, 0))
                .lblPbarInfo.Invalidate()
                .lblPbarInfo.Update()
                .pBar.Invalidate()
                .pBar.Update()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Hides both progress displays. It can run several times in a row, because the form shrinks
    ''' only while its panel is visible, so a second call leaves the height unchanged.
    ''' </summary>
    Private Sub UnsetPBar(ByRef frmMain As FormMainMenu2, ByRef frmPCT As FormPCT2)
        If Not frmMain Is Nothing Then
            With frmMain
                .ProgressBar.Visible = False
                .ProgressBar.Value = 0
                .lblautoview.Visible = False
                .lblautoview.Text = ""
                .ProgressBar.Invalidate()
                .ProgressBar.Update()
                .lblautoview.Invalidate()
                .lblautoview.Update()
            End With
        End If
        If Not frmPCT Is Nothing Then
            With frmPCT
                ' a problem exists in Windows 10 (version 1809).
                If .framPbar.Visible Then
                    .Height -= .framPbar.Height
                End If
                .framPbar.Visible = False
                .pBar.Value = 0
                .lblPbarInfo.Text = ""
                .framPbar.Invalidate()
                .framPbar.Update()
                .pBar.Invalidate()
                .pBar.Update()
                .lblPbarInfo.Invalidate()
                .lblPbarInfo.Update()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens the rates database read-only on each call and returns the unit price for a single
    ''' piece of the named product at the current date.
    ''' </summary>
    Private Function GetPCTPrice() As Double
        Using db = New DBOLE(GetDMDSMFullFilePath(),
                                         DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "<DB_PASSWORD>")

            Return CDbl(modCASortUtils.GetCAPrice("Postal Code Targeting Machineable", Now, "STANDARD", 1D, "ALL", db))
        End Using
    End Function

    ''' <summary>
    ''' Maps the first letter of a postal code, ignoring case, to a region name. An empty or blank
    ''' code returns an empty string, and any letter without a case returns "Unknown".
    ''' </summary>
    Public Function RegionByPostalCode(pc As String) As String
        If String.IsNullOrWhiteSpace(pc) = True Then Return String.Empty
        Dim ustr As String = UCase(Mid(pc, 1, 1))
        Select Case ustr
            Case "A" : Return "Newfoundland And Labrador"
            Case "B" : Return "Nova Scotia"
            Case "C" : Return "Prince Edward Island"
            Case "E" : Return "New Brunswick"
            Case "G" : Return "Eastern Québec"
            Case "H" : Return "Metropolitan Montréal"
            Case "J" : Return "Western Québec"
            Case "K" : Return "Eastern Ontario"
            Case "L" : Return "Central Ontario"
            Case "M" : Return "Metropolitan Toronto"
            Case "N" : Return "Southwestern Ontario"
            Case "P" : Return "Northern Ontario"
            Case "R" : Return "Manitoba"
            Case "S" : Return "Saskatchewan"
            Case "T" : Return "Alberta"
            Case "V" : Return "British Columbia"
            Case "X" : Return "Northwest Territories and Nunavut"
            Case "Y" : Return "Yukon Territory"
            Case Else : Return "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' Short form of RegionByPostalCode used in the region breakdown; only the empty string returns
    ''' empty, while a code of spaces falls through to "Unknown".
    ''' </summary>
    Public Function RegionAbbreviatedByPostalCode(pc As String) As String
        If pc = "" Then
            Return ""
        End If
        Dim ustr As String = UCase(Mid(pc, 1, 1))
        Select Case ustr
            Case "A" : Return "NL"
            Case "B" : Return "NS"
            Case "C" : Return "PE"
            Case "E" : Return "NB"
            Case "G" : Return "QC (Eastern)"
            Case "H" : Return "QC (Montréal)"
            Case "J" : Return "QC (Western)"
            Case "K" : Return "ON (Eastern)"
            Case "L" : Return "ON (Central)"
            Case "M" : Return "ON (Toronto)"
            Case "N" : Return "ON (Southwestern)"
            Case "P" : Return "ON (Northern)"
            Case "R" : Return "MB"
            Case "S" : Return "SK"
            Case "T" : Return "AB"
            Case "V" : Return "BC"
            Case "X" : Return "NT/NU"
            Case "Y" : Return "YT"
            Case Else : Return "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' Builds the seed query: distinct addlist records of types A, N or P whose Valid is C or V,
    ''' narrowed by the seed filter and sorted by postal code. Its columns are exactly the fields
    ''' the seed phase reads; with "none" selected it returns an empty string.
    ''' </summary>
    Private Function GetSeedsSQLStatement(ByRef pct As PCTFormChoices) As String
        If pct.seedSelectNone = False Then
            Dim strtemp As String = "SELECT addType, PC, RRNUMBER, POBOXNUMBER, STREETNUMBER, STREETNAME, SUITE " &
                    "FROM addlist WHERE AddType in ('A', 'N', 'P') AND Valid in ('C', 'V')"

            Dim filter As String = AcquireFilter(pct.seedByFile, pct.seedMergeFiles, pct.seedByField, pct.seedFieldChoice)
            strtemp &= filter

            strtemp &= " GROUP BY addType, PC, RRNUMBER, POBOXNUMBER, STREETNUMBER, STREETNAME, SUITE ORDER BY " &
                    "PC, addType, RRNUMBER, POBOXNUMBER, STREETNAME, STREETNUMBER, SUITE"
            Return strtemp
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Same query shape as the seed query but with the suppression filter; the suppression phase
    ''' reads the same seven columns.
    ''' </summary>
    Private Function GetSuppressSQLStatement(ByRef pct As PCTFormChoices) As String
        If pct.suppressSelectNone = False Then
            Dim strtemp As String = "SELECT addType, PC, RRNUMBER, POBOXNUMBER, STREETNUMBER, STREETNAME, SUITE " &
                    "FROM addlist WHERE AddType in ('A', 'N', 'P') AND Valid in ('C', 'V')"

            Dim filter As String = AcquireFilter(pct.suppByFile, pct.suppMergeFiles, pct.suppByField, pct.suppFieldChoice)
            strtemp &= filter

            strtemp &= " GROUP BY addType, PC, RRNUMBER, POBOXNUMBER, STREETNUMBER, STREETNAME, SUITE ORDER BY " &
                    "PC, addType, RRNUMBER, POBOXNUMBER, STREETNAME, STREETNUMBER, SUITE"

            Return strtemp
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Lets the user pick a neighbourhood file, closes the current job, imports the file as a
    ''' NEIGHBOURHOOD PCT file, then opens the PCT form on the new job. Returns False on cancel or a
    ''' failed import, otherwise the form's result.
    ''' </summary>
    Public Function LoadNeighbourhoodPCTFileIntoJob() As Boolean
        Dim filename As String = ""
        ' Create the filter
        Dim filter As String = "Neighbourhood File (*.txt)|*.txt|Neighbourhood File (*.csv)|*.csv|All files (*.*)|*.*"

        Using dlg = New OpenFileDialog()
            dlg.Title = Lt("Canada Post Postal Code Mail file")

            dlg.Filter = filter
            dlg.InitialDirectory = GetUserInputPath()
            dlg.FileName = ""
            dlg.DefaultExt = ".csv"

            If dlg.ShowDialog = DialogResult.Cancel Then
                Return False
            End If
            ' Get the file name, to return
            If Not String.IsNullOrWhiteSpace(dlg.FileName) Then
                filename = dlg.FileName
            End If
        End Using

        ' The current job is closed before the import replaces it, and only after the user has
        ' confirmed a file.
        Close_Job()
        ' launch the import process
        Dim ImportInfo = New InputFileOptions() With {.InputFile = filename, .PCTFileName = filename, .PCTFileType = "NEIGHBOURHOOD", .country = "CA_DB"}
        If Not modImportFile.CreateDBV5(ImportInfo) Then Return False

        'display the dialog box that deals with the import format.
        Using frm = New FormPCT2()
            ' The PCT form is opened on the imported job, and its result becomes this function's
            ' result.
            Return frm.OpenPCT(GetFormMainMenu())
        End Using
    End Function

    ''' <summary>
    ''' Lets the user pick a postal code mail file, forces its name to end in .txt, and imports it;
    ''' unlike the neighbourhood loader it neither closes the job first nor opens the PCT form.
    ''' </summary>
    Public Function LoadCanadaPostPCTFileIntoJob() As Boolean
        Dim filename As String = ""

        Using dlg = New OpenFileDialog
            Dim defaultExtension As String = ".txt"
            Dim filter As String = "Canada Post Postal Code Mail File (*.txt)|*.txt|" &
                Lt("All files") & " (*.*)|*.*"

            dlg.Title = Lt("Canada Post Postal Code Mail file")

            With dlg
                .Filter = filter
                .InitialDirectory = GetUserInputPath()
                .FileName = ""
                .DefaultExt = ".txt"
                If .ShowDialog = DialogResult.Cancel Then
                    Return False
                End If
                If "" <> .FileName Then filename = .FileName
            End With
            ' Get the file name, to return
            If Len(filename) > 4 Then
                ' Names whose last four characters do not contain ".txt" get their extension
                ' replaced after the last dot, so "mail.dat" becomes "mail.txt"; names without a
                ' dot, or of four characters or fewer, get ".txt" appended.
                If InStr(1, Right(filename, 4), defaultExtension, vbTextCompare) = 0 Then
                    'filename is not correct, near match though...
                    Dim temp As Integer = InStrRev(filename, ".", -1, vbTextCompare)
                    If temp > 0 Then
                        filename = Left(filename, temp - 1) & defaultExtension
                    Else
                        filename &= defaultExtension
                    End If
                End If
            Else
                'filename is not correct, too short
                filename &= defaultExtension
            End If
        End Using

        ' launch the import process
        Dim ImportInfo = New InputFileOptions() With {.InputFile = filename, .PCTFileName = filename, .PCTFileType = "PCTFileType", .country = "CA_DB"}
        ' Returns the import result directly.
        If modImportFile.CreateDBV5(ImportInfo) Then Return True

        Return False
    End Function

End Module
