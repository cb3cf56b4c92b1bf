' Finds duplicate address records in the addlist table of the working database, flags all but one
' keeper in each duplicate group and reports the outcome. DupeCheckThreaded selects and sorts the
' rows, cuts them into groups that share a postal code or province (or takes the whole table), and
' queues each group through LoadSubSetToToBeProcessed. Background workers in
' DupeCheckGroupThreadSafe clean and compare the records of each group with CompareRecords, hand
' out shared dupe numbers and pick a keeper with DupePriority. The main thread drains the finished
' sets and writes dupes and IsDupe back, then marks records common with kill files and fills the
' matrices that the PDF and print reports read. toBeProcessedQueue, processedQueue, nextDupeNumber
' and exhaustiveEnabled are module state shared by the loader, the workers and the writer.
Option Compare Text

#Region "Imports"

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Threading
Imports DataTable = System.Data.DataTable
Imports RecordSet = System.Data.DataTable
Imports System.Drawing.Printing

#End Region

''' <summary>
''' Option Compare Text makes string =, &lt;&gt;, Select Case and InStr ignore case throughout this
''' module, so postal codes, sort keys, sequential values and field names match regardless of case.
''' The Dictionary lookups in streetTypeMaps use the dictionary's own comparer and are not affected.
''' </summary>
Module modDupesThreaded
#Region "Printing location matrix report"
    ''' <summary>
    ''' Maps single address tokens (compass points, English and French street types, postal delivery
    ''' terms) to one canonical word, so spellings like "AVE", "AV" and "AVENUE" compare equal. The
    ''' dictionary uses the default case-sensitive comparer, so tokens must be upper-cased before
    ''' lookup, as DupeCleanAddress does. No mapped value is itself a key, so cleaning an address
    ''' that is already cleaned changes nothing.
    ''' </summary>
    Dim streetTypeMaps As New Dictionary(Of String, String) From {
                {"W", "WEST"},
                {"O", "WEST"},
                {"OUEST", "WEST"},
                {"S", "SOUTH"},
                {"SUD", "SOUTH"},
                {"N", "NORTH"},
                {"NORD", "NORTH"},
                {"E", "EAST"},
                {"EST", "EAST"},
                {"CP", "BP"},
                {"CH", "CHEMIN"},
                {"CHEIN", "CHEMIN"},
                {"HTS", "HEIGHTS"},
                {"AVE", "AVENUE"},
                {"AV", "AVENUE"},
                {"RD", "ROAD"},
                {"ST", "STREET"},
                {"RUE", "STREET"},
                {"SAINT", "STREET"},
                {"BLVD", "BOULEVARD"},
                {"BOUL", "BOULEVARD"},
                {"CRES", "CRESCENT"},
                {"CROIS", "CRESCENT"},
                {"CROISSANT", "CRESCENT"},
                {"CRT", "COURT"},
                {"DR", "DRIVE"},
                {"STN", "STATION"},
                {"SUCC", "STATION"},
                {"SUCCURSALE", "STATION"},
                {"LCD", "LETTER CARRIER DEPOT"},
                {"PDF", "LETTER CARRIER DEPOT"},
                {"POSTE DES FACTEURS", "LETTER CARRIER DEPOT"},
                {"PO", "POST OFFICE"},
                {"BCP", "POST OFFICE"},
                {"BUREAU DE POSTE", "POST OFFICE"},
                {"CDO", "COMMERCIAL DEALERSHIP OUTLET"},
                {"CC", "COMMERCIAL DEALERSHIP OUTLET"},
                {"CONCESSION COMMERCIALE", "COMMERCIAL DEALERSHIP OUTLET"},
                {"CMC", "COMMUNITY MAIL CENTER"},
                {"CPC", "COMMUNITY MAIL CENTER"},
                {"CENTRE POSTAL COMMUNAUTAIRE", "COMMUNITY MAIL CENTER"},
                {"RPO", "RETAIL POSTAL OUTLET"},
                {"CSP", "RETAIL POSTAL OUTLET"},
                {"COMPTOIR SERVICE POSTAL", "RETAIL POSTAL OUTLET"},
                {"C", "CENTRE"},
                {"CAR", "CARRE"},
                {"CARREF", "CARREFOUR"},
                {"CDS", "CUL DE SAC"},
                {"CIR", "CIRCLE"},
                {"CIRCT", "CIRCUIT"},
                {"CTR", "CENTRE"},
                {"PLAT", "CENTRE"},
                {"PLATEAU", "CENTRE"},
                {"PROM", "CENTRE"},
                {"PROMENADE", "CENTRE"},
                {"ESTATE", "ESTATES"},
                {"EXPY", "EXPRESSWAY"},
                {"FWY", "FREEWAY"},
                {"ESPL", "ESPLANADE"},
                {"GDNS", "GARDENS"},
                {"GRNDS", "GROUNDS"},
                {"HARBR", "HARBOUR"},
                {"HGHLDS", "HIGHLANDS"},
                {"HWY", "HIGHWAY"},
                {"IMP", "IMPASSE"},
                {"LKOUT", "LOOKOUT"},
                {"LMTS", "LIMITS"},
                {"MTN", "MOUNTAIN"},
                {"PASS", "PASSAGE"},
                {"PKY", "PARKWAY"},
                {"PL", "PLACE"},
                {"PT", "POINT"},
                {"PTWAY", "PATHWAY"},
                {"PVT", "PRIVATE"},
                {"RDPT", "RONDPOINT"},
                {"RG", "RANGE"},
                {"RLE", "RANGE"},
                {"RTE", "ROUTE"},
                {"SENT", "SENTIER"},
                {"SQ", "SQUARE"},
                {"SUBDIV", "SUBDIVISION"},
                {"TERR", "TERRACE"},
                {"THICK", "THICKET"},
                {"TLINE", "TOWNLINE"},
                {"TRNABT", "TURNABOUT"}
            }
#End Region

    ''' <summary>
    ''' Builds a SQL condition that selects rows of the kill files, one "fieldname delimiter id"
    ''' term per kill file joined with " or ". With fieldname "mergefile", delimiter "=" and kill
    ''' files 2 and 5, the result is "mergefile = 2 or mergefile = 5". The ByRef parameters are only
    ''' read.
    ''' </summary>
    Function DupeGetKillFiles(ByRef fieldname As String, ByRef delimiter As String, dupeOptions As DupeOptions) As String
        Dim arrKillFiles = New List(Of String)()
        Dim killFileQuery As String

        Try
            ' When the global options hold no kill file, the last merged file is added to that
            ' list. This changes ImpFile.dupeOptions for later callers such as doSubtract, which
            ' removes every listed file.
            If ImpFile.dupeOptions.killFileList.Count = 0 Then ImpFile.dupeOptions.killFileList.Add(ImpFile.mergedFiles.GetLastMergeID())
            For x = 0 To dupeOptions.killFileList.Count - 1
                arrKillFiles.Add(fieldname + Space(1) + delimiter + Space(1) + CStr(dupeOptions.killFileList(x)))
            Next x
            If arrKillFiles.Count > 0 Then
                killFileQuery = String.Join(" or ", arrKillFiles)
                Return killFileQuery
            End If
        Catch ex As Exception

        End Try
        ' Reached when no term was built or building the list threw. The condition then compares
        ' the field with 0, e.g. "mergefile = 0".
        killFileQuery = fieldname + Space(1) + delimiter + Space(1) + "0"
        Return killFileQuery
    End Function
    ''' <summary>
    ''' Normalises one address line for comparison. It upper-cases the text, turns punctuation into
    ''' spaces, drops apostrophes, collapses and trims spaces, then replaces every token found in
    ''' streetTypeMaps by its canonical word. Example: "123 Main St." becomes "123 MAIN ST" and then
    ''' "123 MAIN STREET". Blank or Nothing input gives an empty string.
    ''' </summary>
    Private Function DupeCleanAddress(ByVal param As String) As String
        If String.IsNullOrWhiteSpace(param) Then Return String.Empty
        param = " " + UCase(param) + " "
        param = Replace(param, ",", " ")
        param = Replace(param, ".", " ")
        param = Replace(param, "#", " ")
        param = Replace(param, "-", " ")
        ' Apostrophes are removed rather than turned into spaces, so "O'NEIL" stays one token,
        ' "ONEIL".
        param = Replace(param, "'", "")
        ' The replacements leave doubled spaces, e.g. "ST., 4" becomes "ST  4". They are reduced
        ' and trimmed here so that the split on single spaces yields real tokens.
        param = modStandardUtils.ReplaceAll(param, "  ", " ").Trim()
        Dim streets() As String = param.Split(" "c)
        ' The outer loop only detects whether any token can be mapped. On the first hit, the inner
        ' loop rebuilds the whole line from all tokens, mapping each one that is a key, and
        ' returns at once. If no token is a key, the cleaned but unmapped line is returned.
        For Each street In streets
            If streetTypeMaps.ContainsKey(street) Then
                Dim mappedAdd As String = ""
                For Each streetPart In streets
                    If streetTypeMaps.ContainsKey(streetPart) Then
                        mappedAdd = mappedAdd + streetTypeMaps(streetPart) + " "
                    Else
                        mappedAdd = mappedAdd + streetPart + " "
                    End If
                Next
                Return mappedAdd.Trim()
            End If
        Next
        Return param
    End Function
    ''' <summary>
    ''' Reduces a postal code, province, state or ZIP to upper case and removes commas, periods,
    ''' '#', hyphens and every space. "k1a 0b1", "K1A-0B1" and "K1A0B1" all become "K1A0B1", so
    ''' plain equality can compare them.
    ''' </summary>
    Public Function DupeCleanPCProvStateZip(ByVal param As String) As String
        param = " " + UCase(param) + " "
        param = Replace(param, ",", "")
        param = Replace(param, ".", "")
        param = Replace(param, "#", " ")
        param = Replace(param, "-", " ")
        param = Replace(param, " ", "")
        DupeCleanPCProvStateZip = Trim(param)
    End Function
    ''' <summary>
    ''' Cleans a city like an address line and then removes every space, so spacing differences
    ''' vanish: "St. Jean" becomes "STREET JEAN" after mapping and then "STREETJEAN". Both records
    ''' of a pair go through the same steps, so they still compare alike.
    ''' </summary>
    Public Function DupeCleanCity(ByVal param As String) As String
        param = DupeCleanAddress(param)
        param = Replace(param, " ", "")
        DupeCleanCity = Trim(param)
    End Function
    ' ******************************************************************************************************
    ' DupeCompareStreetAddressLine
    ' Params: value1, value2 - Address or address 2 to be compared
    '         val1SuitNumber, val2SuiteNumber - appended for the case where suite is specified in different field
    ' Purpose: Compares two address fields
    ' Return: Boolean
    ' ******************************************************************************************************
    Private Function DupeCompareStreetAddressLine(ByVal value1 As String, value2 As String, val1SuiteNumber As String, val2SuiteNumber As String) As Boolean
        ' Both lines are cleaned and accent-stripped before tokenising, so abbreviations,
        ' punctuation and accents do not count as differences.
        Dim tokens() As String = Split(StripAccents(DupeCleanAddress(value1)), " ")
        value2 = " " & StripAccents(DupeCleanAddress(value2)) & " "
        value1 = String.Empty
        For z As Integer = 0 To tokens.Length - 1
            ' match the first occurence in add2 
            If InStr(value2, " " & tokens(z) & " ") > 0 Then
                ' Replacing " token " with two spaces keeps a space on each side of the
                ' neighbouring words, so the next token can still be found as a whole word. Only
                ' the first occurrence is removed, so a word repeated in value1 must also be
                ' repeated in value2 to be consumed twice.
                value2 = Replace(value2, " " & tokens(z) & " ", "  ", 1, 1)
            Else
                ' Unmatched tokens are appended with a leading space, so value1 starts with a
                ' space. The zero-prefix rule below trims it.
                value1 = value1 + " " + tokens(z)
            End If
        Next z
        ' Cleaning again collapses the double spaces left by the removals, so the remainder of the
        ' second line can be compared with the suite number and passed to IsLossyCompare.
        value2 = DupeCleanAddress(value2)
        ' Four rules, tried in order, accept the pair. First, leftovers with no digits against an
        ' empty or unit-type remainder, e.g. "12 ELM STREET" vs "12 ELM" leaves "STREET" against
        ' nothing. Second, a remainder equal to the second record's suite when the first has none,
        ' e.g. "12 ELM" vs "12 ELM 4" with suite 4. Third, leftovers of over four characters on
        ' each side that IsLossyCompare rates within 2. Fourth, numbers that differ by one leading
        ' zero, e.g. " 12" vs "012". Only the first line's leftovers are tested for digits, so
        ' swapping the arguments can change the result.
        If (Not ContainsNumber(value1) AndAlso String.IsNullOrWhiteSpace(value2)) OrElse (Not ContainsNumber(value1) AndAlso IsUnitType(value2)) Then
            ' check if we have nothing but direction, street type or unit type
            Return True
        ElseIf value2 = val2SuiteNumber AndAlso value2 <> "" AndAlso String.IsNullOrWhiteSpace(val1SuiteNumber) Then
            ' Check if we have an simple match of a number
            Return True
        ElseIf Not IsNumeric(value1) AndAlso Len(value1) > 4 AndAlso
                    Len(value2) > 4 AndAlso IsLossyCompare(value2, value1) <= 2 Then
            ' check if we have a split word in add 1 
            Return True
        ElseIf IsNumeric(value1) AndAlso IsNumeric(value2) AndAlso
                    (("0" & Trim(value1)) = value2 OrElse (Trim(value1) = ("0" & value2))) Then
            ' check for 0 prefix
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Copies one DataRow into a DUPE_RECORD and pre-cleans the fields that are compared by plain
    ''' equality. Province/state and postal code/ZIP are read from the column pair chosen by the
    ''' country mode and pass through DupeCleanPCProvStateZip. Street type goes through
    ''' modIaddUtilities.MapStreetTypeShort, and names are upper-cased. Every column read here must
    ''' be in the selection; DupeCheckThreaded sets userLang, sequential and the nameFieldsExists
    ''' slots (FNAM, LNAM, NAME1, NAME2, NAME3 for 0 to 4) only for columns that exist.
    ''' </summary>
    Private Sub SetRecord(ByRef [record] As DUPE_RECORD, ByRef dr As DataRow, ByRef nameFieldsExists() As Boolean, dupeOption As DupeOptions)
        [record].Address1 = dr("ADD").ToString
        [record].Address2 = dr("ADD2").ToString
        [record].city = dr("CITY").ToString
        [record].prov = DupeCleanPCProvStateZip(dr(If("US_DB" = ImpFile.currentCountryMode, "STATE", "PROV")).ToString)
        [record].pc = DupeCleanPCProvStateZip(dr(If("US_DB" = ImpFile.currentCountryMode, "ZIP", "PC")).ToString)
        [record].valid = dr("Valid").ToString
        [record].streetNumber = dr("StreetNumber").ToString
        [record].streetName = dr("StreetName").ToString
        [record].streetType = modIaddUtilities.MapStreetTypeShort(dr("StreetType").ToString)
        [record].StreetDir = dr("StreetDir").ToString
        ' Leading zeros are dropped, so suites "004" and "4" compare equal here and in
        ' DupeCompareStreetAddressLine.
        [record].Suite = dr("SUITE").ToString.TrimStart("0"c)
        [record].POBoxNum = dr("POBOXNUMBER").ToString
        [record].RRNumber = dr("RRNUMBER").ToString
        [record].iAddressId = CInt(dr("iAddressID"))
        [record].mergefile = CInt(dr("mergefile"))
        [record].addType = dr("AddType").ToString
        ' DupeCheckThreaded sets dupes to 0 on every row before selecting, so during a run dupeNum
        ' starts at 0 for each loaded record. The loader also forces isDupe to False.
        [record].isDupe = CInt(dr("dupes")) > 0
        [record].dupeNum = CInt(dr("dupes"))
        [record].iAddStatus = dr("iAddStatus").ToString
        If dupeOption.userLang Then [record].userLang = dr("USER_LANG").ToString
        If dupeOption.sequential Then [record].sequential = dr(dupeOption.priorities.SequentialField).ToString
        If nameFieldsExists(0) Then [record].fname = dr("FNAM").ToString.ToUpper
        If nameFieldsExists(1) Then [record].lname = dr("LNAM").ToString.ToUpper
        If nameFieldsExists(2) Then [record].name1 = dr("NAME1").ToString.ToUpper
        If nameFieldsExists(3) Then [record].name2 = dr("NAME2").ToString.ToUpper
        If nameFieldsExists(4) Then [record].name3 = dr("NAME3").ToString.ToUpper
    End Sub
    ''' <summary>
    ''' Returns True when recordCompare duplicates recordOriginal under the chosen options. One flag
    ''' runs through the checks in order: rural exclusion, then equality of postal code, city and
    ''' province, then the address lines, then in CA_DB mode a structured check of parsed street
    ''' fields, then the names. The structured check replaces the result of the address-line tests
    ''' instead of only narrowing it. City and address are compared as stored, so the worker cleans
    ''' them before calling. Both records are ByRef because the method may swap them.
    ''' </summary>
    Private Function CompareRecords(ByRef recordOriginal As DUPE_RECORD, ByRef recordCompare As DUPE_RECORD, ByRef dupeOption As DupeOptions) As Boolean
        Dim dupe As Boolean = True
        ' checks for AddType = R when the valid = U and ignore Rural Is Checked.
        If dupeOption.ignoreRural Then
            ' With ignoreRural, a pair never matches when the original is valid "U" and
            ' IsAnUncorrectableRural accepts its address. For any other original, the pair never
            ' matches when the compared record has address type R or D.
            If recordOriginal.valid = "U" Then
                If IsAnUncorrectableRural(recordOriginal.Address1, recordOriginal.Address2, recordOriginal.pc) Then
                    dupe = False
                End If
            ElseIf recordCompare.addType = "R" OrElse recordCompare.addType = "D" Then
                dupe = False
            End If
        End If
        ' other checks are performed on these three fields
        If dupeOption.checkPC Then
            ' Postal code, city and province are compared by plain equality on the cleaned values,
            ' so "K1A 0B1" and "k1a0b1" match here.
            If dupe Then dupe = recordOriginal.pc = recordCompare.pc
        End If
        If dupeOption.checkCity Then
            If dupe Then dupe = recordOriginal.city = recordCompare.city
        End If
        If dupeOption.checkProv Then
            If dupe Then dupe = recordOriginal.prov = recordCompare.prov
        End If
        ' check address 1 and address 2
        ' skipped if LVRNoAddress is checked and the record compare's addtype = L
        If dupeOption.checkAddress1 OrElse dupeOption.checkAddress2 Then
            ' With LVRNoAddress set, a compared record of address type L skips every address test.
            ' Two such records that agree on the other checked fields are duplicates whatever
            ' their addresses say.
            If recordCompare.addType <> "L" OrElse dupeOption.LVRNoAddress = False Then
                If dupe Then
                    If dupeOption.checkAddress1 Then dupe = recordOriginal.Address1 = recordCompare.Address1
                    If dupe = False Then
                        dupe = DupeCompareStreetAddressLine(recordOriginal.Address1, recordCompare.Address1, recordOriginal.Suite, recordCompare.Suite)
                    End If
                    If dupeOption.checkAddress2 Then
                        If dupe Then
                            dupe = recordOriginal.Address2 = recordCompare.Address2
                            If dupe = False Then
                                dupe = DupeCompareStreetAddressLine(recordOriginal.Address2, recordCompare.Address2, recordOriginal.Suite, recordCompare.Suite)
                            End If
                        End If
                    End If
                    ' The structured check runs only in CA_DB mode, and only when the compared
                    ' record is not type L and is not a type R record already found to match. For
                    ' two records that are both valid "C" or "V" with empty iAddStatus, the pair
                    ' is a duplicate only when the original has a street number and street name
                    ' (or a PO box number) and the numbers, names, types, directions, PO boxes and
                    ' RR numbers all agree.
                    If recordCompare.addType <> "L" And Not (recordCompare.addType = "R" And dupe) AndAlso
                    ImpFile.currentCountryMode = "CA_DB" Then
                        If (recordOriginal.valid = "C") OrElse (recordOriginal.valid = "V") Then
                            ' for Valid and Correct records, check for same IAdd Status, Street Number, Name
                            If String.IsNullOrEmpty(recordOriginal.iAddStatus) Then
                                If (recordCompare.valid = "C") OrElse (recordCompare.valid = "V") Then
                                    If String.IsNullOrEmpty(recordCompare.iAddStatus) Then
                                        dupe = recordOriginal.streetNumber.Trim.Length > 0 AndAlso recordOriginal.streetName.Trim.Length > 0
                                        ' A PO box number on the original lets the pair qualify
                                        ' even without a street number and name. The equality
                                        ' tests below still apply.
                                        If Len(recordOriginal.POBoxNum) > 0 Then dupe = True
                                        If dupe Then dupe = recordOriginal.streetNumber = recordCompare.streetNumber
                                        If dupe Then dupe = recordOriginal.streetName = recordCompare.streetName
                                        If dupe Then dupe = recordOriginal.streetType = recordCompare.streetType
                                        If dupe Then dupe = recordOriginal.StreetDir = recordCompare.StreetDir
                                        ' Compare suite if both records have suites
                                        If Not String.IsNullOrWhiteSpace(recordOriginal.Suite) AndAlso Not String.IsNullOrWhiteSpace(recordCompare.Suite) Then
                                            ' Suites count only when both records have one, so "12
                                            ' ELM" and "12 ELM" with suite 4 can still match here.
                                            If dupe Then dupe = recordOriginal.Suite = recordCompare.Suite
                                        End If
                                        If dupe Then dupe = recordOriginal.POBoxNum = recordCompare.POBoxNum
                                        If dupe Then dupe = recordOriginal.RRNumber = recordCompare.RRNumber
                                        ' A compared PO-box record (type P) is never a duplicate
                                        ' unless both records carry a box number.
                                        If recordCompare.addType = "P" AndAlso (recordOriginal.POBoxNum.Trim.Length = 0 OrElse recordCompare.POBoxNum.Trim.Length = 0) Then
                                            dupe = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' check names fields
        If dupe Then
            ' Each name check passes the compared record's value first and the original's second,
            ' so the threshold in CheckDupe scales with the length of the original's name.
            ' CheckDupe returns False at once when an earlier check has failed.
            dupe = CheckDupe(dupeOption.checkFname, dupe, recordCompare.fname, recordOriginal.fname, dupeOption)
            dupe = CheckDupe(dupeOption.checkLname, dupe, recordCompare.lname, recordOriginal.lname, dupeOption)
            dupe = CheckDupe(dupeOption.checkName1, dupe, recordCompare.name1, recordOriginal.name1, dupeOption)
            dupe = CheckDupe(dupeOption.checkName2, dupe, recordCompare.name2, recordOriginal.name2, dupeOption)
            dupe = CheckDupe(dupeOption.checkName3, dupe, recordCompare.name3, recordOriginal.name3, dupeOption)
        End If
        ' When the pair matches and only the compared record has a suite, the two ByRef arguments
        ' are swapped. The caller's "original" variable then refers to the record with the suite,
        ' and the workers keep using their variables after this call.
        If dupe AndAlso String.IsNullOrWhiteSpace(recordOriginal.Suite) AndAlso Not String.IsNullOrWhiteSpace(recordCompare.Suite) Then
            Dim record = recordOriginal
            recordOriginal = recordCompare
            recordCompare = record
        End If
        Return dupe
    End Function
    ''' <summary>
    ''' Turns rows startPos to endPos of the sorted table into one DUPE_QUEUE and appends it, under
    ''' lock, to toBeProcessedQueue for the workers. recordCount is the table's total row count and
    ''' only scales the progress display. If the abort flag is set, the loop stops early but the
    ''' records gathered so far are still queued.
    ''' </summary>
    Public Sub LoadSubSetToToBeProcessed(ByRef dupeDataTable As RecordSet, recordCount As Long, startPos As Integer, endPos As Integer,
                                         dupeOption As DupeOptions, ByRef nameFieldsExists() As Boolean,
                                         ByRef shpprogress As ProgressBar, ByRef lblStatus As Label)
        Dim lastProgress As Integer
        If shpprogress IsNot Nothing Then lastProgress = shpprogress.Value
        Dim recordQueue As DUPE_QUEUE = New DUPE_QUEUE()
        Dim i As Integer
        For i = startPos To endPos
            If ImpFile.abortDupeProgressing Then Exit For
            Dim dupeRecord As New DUPE_RECORD
            Dim dataTableRow As DataRow = dupeDataTable.Rows(i)
            SetRecord(dupeRecord, dataTableRow, nameFieldsExists, dupeOption)
            ' Applies the same rural rule as CompareRecords, so excluded records never reach a
            ' comparison. A group can therefore end up smaller than its row range, or empty.
            If dupeOption.ignoreRural Then
                If dupeRecord.valid = "U" Then
                    If IsAnUncorrectableRural(dupeRecord.Address1, dupeRecord.Address2, dupeRecord.pc) Then
                        Continue For
                    End If
                ElseIf dupeRecord.addType = "R" OrElse dupeRecord.addType = "D" Then
                    Continue For
                End If
            End If
            dupeRecord.isDupe = False
            recordQueue.items.Add(dupeRecord)
            ' Update progress bar
            Dim progressPercent = Floor(CDbl(i) / CDbl(recordCount) * 50)
            If progressPercent > lastProgress Then
                lastProgress = progressPercent
                If lblStatus IsNot Nothing Then
                    ' Workers are started only here and in DupeCheckThreaded after loading. When
                    ' lblStatus is Nothing, no worker starts until every group has been queued.
                    DupeCheckManageThreads()
                    lblStatus.Text = Lt("Searching for Duplicates...") & Space(1) & CStr(lastProgress) & "% " & CStr(i) & "/" & CStr(recordCount) & Le(" [") & DupeCheckCountThreads().ToString & Le("]")
                End If
                If shpprogress IsNot Nothing Then
                    MovePBar(CObj(lastProgress))
                    shpprogress.Value = GetFormMainMenu.ProgressBar.Value
                    Application.DoEvents()
                End If
            End If
        Next i
        ' The group is queued only after the loop, so a worker never takes a half-built group.
        SyncLock toBeProcessedQueue
            toBeProcessedQueue.Add(recordQueue)
        End SyncLock
    End Sub
    ''' <summary>
    ''' Decides whether one name field agrees. Trimmed equal values match, and with
    ''' blankNamesAreDupes a blank on either side also matches. Otherwise the IsLossyCompare score
    ''' must not exceed percentMatch times the length of value2. percentMatch already holds 1 -
    ''' percent / 100, so at 80% and "JOHNSON" (7 letters) the limit is 1.4. A score of 2 then fails
    ''' unless partialName is on and IsSubstringCompare accepts the pair.
    ''' </summary>
    Private Function CheckDupe(ByRef checkCol As Boolean, ByRef dupe As Boolean, value1 As String, value2 As String, dupeOption As DupeOptions) As Boolean
        If Not dupe Then Return False
        If Not checkCol Then Return True
        value1 = Trim(value1)
        value2 = Trim(value2)
        ' check for blank names
        If value1 <> value2 Then
            ' check if "Blank Names are Duplicates" is checked
            If dupeOption.blankNamesAreDupes Then
                If Len(value1) = 0 OrElse
                    Len(value2) = 0 Then
                    Return True
                End If
            End If
            ' Lossy Compare < the "Match Percent" value
            If IsLossyCompare(value1, value2) > dupeOption.percentMatch * Len(value2) Then
                ' Check if "Partial Name" if checked
                If dupeOption.partialName AndAlso IsSubstringCompare(value1, value2) Then
                    Return True
                End If
                Return False
            End If
        End If
        Return True
    End Function
    Public Function IsAnUncorrectableRural(ByRef add1 As String, ByRef add2 As String, ByRef pc As String) As Boolean
        ' finds either RR, R.R. (Rural Route) or GD , G.D. (general Delivery) in Add1, Add2
        Dim AddTemp As String = UCase(" " & add1 & " " & add2 & " ")
        If InStr(AddTemp, " RR ") > 0 Then Return True
        If InStr(AddTemp, " R.R. ") > 0 Then Return True
        If InStr(AddTemp, " GD ") > 0 Then Return True
        If InStr(AddTemp, " GENERAL DELIVERY ") > 0 Then Return True
        'finds missing PC... looking for a 0 in the 2nd position of PC 
        If IsPC(pc) And Mid(pc & "  ", 2, 1) = "0" Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Fills the two report matrices from the final dupes and IsDupe columns. dupeMatrix counts,
    ''' for each pair of files, the records of one file grouped under a keeper from another.
    ''' dupeMultiMatrix counts, per file, the groups that hold several records from that file. Each
    ''' query failure is reported (unless automation is on) and ends the method with the matrices
    ''' partly filled.
    ''' </summary>
    Public Sub CreateDupeMatrixReport()
        Dim lastMerge As Integer
        Dim dupeCount As Integer
        Dim rs As ADODB.Recordset = Nothing
        Dim strSQL As String
        Try
            strSQL = "select count(*) as cnt FROM addlist WHERE mergefile = -1 GROUP BY mergefile"
            rs = ImpFile.DbTemp.OpenRecordSet(strSQL)
            ' hasSeedDupes becomes 1 when any row has mergefile -1. This gives the matrices and
            ' the location report one extra slot after the active files.
            hasSeedDupes = 0
            If rs.EOF = False Then
                If FVIADODB(rs.Fields("cnt"), 0) > 0 Then hasSeedDupes = 1
            End If
        Catch ex As Exception
            If Not typeAutomate.Automation_ON Then GenericException(ex, "IADD:2002.5", Lt("Failed generating Dupe Matrix Report"))
            Return
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
        ' Both dimensions run from 0 to countActive() - 1 + hasSeedDupes, so with 3 active files
        ' and seed records the matrix is 4 by 4 and the extra slot is index 3.
        ReDim dupes.dupeMatrix(ImpFile.mergedFiles.countActive() - 1 + hasSeedDupes, ImpFile.mergedFiles.countActive() - 1 + hasSeedDupes)
        ' Eleven rows, 0 to 10: row n counts groups with n + 2 records from one file for n up to
        ' 9, and row 10 collects groups with 12 or more.
        ReDim dupes.dupeMultiMatrix(10, ImpFile.mergedFiles.countActive() - 1 + hasSeedDupes)
        Try
            ' Each result row is one pair of merge file and dupe group with its record count.
            ' HAVING Count(*) > 1 keeps only pairs where the group holds at least two records from
            ' that file.
            strSQL = "SELECT Count(*) AS cnt, addlist.Dupes, addlist.MERGEFILE FROM addlist WHERE (addlist.Dupes) <> 0 GROUP BY addlist.MERGEFILE, addlist.Dupes HAVING Count(*) > 1 ORDER BY addlist.Dupes"
            rs = ImpFile.DbTemp.OpenRecordSet(strSQL)
            While rs.EOF = False
                Dim matrixPos = ImpFile.mergedFiles.GetListPosition(FVIADODB(rs.Fields("MERGEFILE"), 0))
                dupeCount = FVIADODB(rs.Fields("cnt"), 0)
                ' A position of -1 from GetListPosition goes into the extra slot at index
                ' countActive().
                If matrixPos = -1 Then matrixPos = ImpFile.mergedFiles.countActive()
                If dupeCount >= 12 Then
                    ' dupeCheckMaxThreads is 10, which is the last row index of dupeMultiMatrix.
                    dupes.dupeMultiMatrix(dupeCheckMaxThreads, matrixPos) += 1
                Else
                    dupes.dupeMultiMatrix(dupeCount - 2, matrixPos) += 1
                End If
                rs.MoveNext()
            End While
        Catch ex As Exception
            If Not typeAutomate.Automation_ON Then GenericException(ex, "IADD:2002.6", Lt("Failed generating Dupe Matrix Report"))
            Return
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
        ' Populate Matrix With Duplicate Count
        Try
            ' Matrix X is the original file  and Y the second file compared
            strSQL = "SELECT [mergefile], [isdupe], [dupes] FROM addlist WHERE [dupes] <> 0 ORDER BY [dupes], [isdupe] desc, [mergefile]"
            ' Rows arrive grouped by dupe number, and within a group the order on isdupe must put
            ' the kept record first. That record sets matrixX, and each following record of the
            ' group adds one to dupeMatrix(its file position, matrixX). Example: a group kept from
            ' the file at position 0, with two more records from position 2, adds 2 to
            ' dupeMatrix(2, 0). A group that starts with a flagged record throws, and the catch
            ' reports it.
            rs = ImpFile.DbTemp.OpenRecordSet(strSQL)
            Dim oldDupeNumber As Integer = -1
            Dim matrixX As Integer
            While rs.EOF = False
                If oldDupeNumber <> FVIADODB(rs.Fields("dupes"), 0) Then
                    If Not (FVBADODB(rs.Fields("isdupe"))) Then
                        matrixX = ImpFile.mergedFiles.GetListPosition(FVIADODB(rs.Fields("mergefile"), 0))
                        If matrixX = -1 Then matrixX = ImpFile.mergedFiles.activeCount
                        oldDupeNumber = FVIADODB(rs.Fields("dupes"), 0)
                    Else
                        ' error condition, probably caused by a bug in coding
                        Throw New DataException("DUPE MATRIX ERROR, LIST NOT ORDERED PROPERLY")
                    End If
                Else
                    lastMerge = ImpFile.mergedFiles.GetListPosition(FVIADODB(rs.Fields("mergefile"), 0))
                    If lastMerge = -1 Then lastMerge = ImpFile.mergedFiles.activeCount
                    dupes.dupeMatrix(lastMerge, matrixX) += 1
                End If
                rs.MoveNext()
            End While
        Catch ex As Exception
            If Not typeAutomate.Automation_ON Then GenericException(ex, "IADD:2002.7", Lt("Failed generating Dupe Matrix Report"))
            Return
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
    End Sub
#Region "Dupe record"
    ''' <summary>
    ''' One record under comparison, filled by SetRecord. Because it is a class, the same object is
    ''' shared by the group queue, the worker's tempQueue and the finished set. The cleaned fields,
    ''' dupeNum and isDupe written by a worker are therefore what the writer loop reads.
    ''' </summary>
    Private Class DUPE_RECORD
        Public iAddressId As Integer
        Public mergefile As Integer
        Public addType As String
        Public Address1 As String
        Public Address2 As String
        Public city As String
        Public prov As String
        Public pc As String
        Public fname As String
        Public lname As String
        Public name1 As String
        Public name2 As String
        Public name3 As String
        Public streetNumber As String
        Public streetName As String
        Public streetType As String
        Public StreetDir As String
        Public Suite As String
        Public POBoxNum As String
        Public RRNumber As String
        Public userLang As String
        Public sequential As String
        Public valid As String
        Public isDupe As Boolean
        Public dupeNum As Integer
        Public iAddStatus As String
    End Class
    ''' <summary>
    ''' One group of records: either a sorted row range waiting in toBeProcessedQueue or one
    ''' resolved dupe set in processedQueue.
    ''' </summary>
    Private Class DUPE_QUEUE
        Public items As New List(Of DUPE_RECORD)()
    End Class
#End Region
#Region "Duplicate Priorities Code"
    ''' <summary>
    ''' Final rule: among records not yet flagged, keeps the one with the lowest iAddressID and
    ''' flags the others, so IDs 40, 12 and 33 keep 12. It always returns True. If every record is
    ''' already flagged, nothing changes.
    ''' </summary>
    Private Function PriorityLastChance(ByRef recordQueue As DUPE_QUEUE) As Boolean
        ' keep the lowest iAddressID
        Dim lowestID As Integer = Integer.MaxValue
        For Each d In recordQueue.items
            If Not d.isDupe AndAlso d.iAddressId < lowestID Then
                lowestID = d.iAddressId
            End If
        Next
        For Each d In recordQueue.items
            If Not d.isDupe AndAlso d.iAddressId > lowestID Then
                d.isDupe = True
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Keeps the records whose Valid value, upper-cased, equals priorities.correctValid and flags
    ''' the rest. If no unflagged record has that value, nothing is flagged and False is returned.
    ''' With Valid values C, C and U and a priority of C, U is flagged and False passes the two C
    ''' records to the next rule.
    ''' </summary>
    Private Function PriorityCorrectValid(ByRef recordQueue As DUPE_QUEUE, dupeOption As DupeOptions) As Boolean
        Dim keepCount As Integer = 0
        Dim hasCV = False
        For Each d In recordQueue.items
            If Not d.isDupe AndAlso d.valid.ToUpper = dupeOption.priorities.correctValid Then
                hasCV = True
                Exit For
            End If
        Next
        If hasCV Then
            For Each d In recordQueue.items
                If Not d.isDupe Then
                    If d.valid.ToUpper = dupeOption.priorities.correctValid Then
                        keepCount += 1
                    Else
                        d.isDupe = True
                    End If
                End If
            Next
        End If
        Return 1 = keepCount
    End Function
    ''' <summary>
    ''' Keeps the records from the merge file ranked first in dupeMergeFilePriorityArray, where a
    ''' lower index ranks higher. A seed record (mergefile -1) or a file number above the array's
    ''' Count gets rank -1, ahead of every index. With the array {3, 1, 2} and records from files 1
    ''' and 2, the ranks are 1 and 2, so file 1 wins. On equal ranks, the first record met sets the
    ''' winning file. Returns True only when exactly one record is kept.
    ''' </summary>
    Private Function PriorityFileMerge(ByRef recordQueue As DUPE_QUEUE, dupeOption As DupeOptions) As Boolean
        Dim mergefileWinner As Integer
        Dim currentPriority As Integer
        Dim mergeFilePriority As Integer = 10000
        Dim minFileNumber = 10000
        Dim maxFileNumber = -1
        For Each d In recordQueue.items
            If Not d.isDupe Then
                If -1 = d.mergefile OrElse d.mergefile > dupeOption.priorities.dupeMergeFilePriorityArray.Count Then
                    currentPriority = -1
                Else
                    For i As Integer = 0 To dupeOption.priorities.dupeMergeFilePriorityArray.Count - 1
                        If dupeOption.priorities.dupeMergeFilePriorityArray(i) = d.mergefile Then currentPriority = i
                    Next
                End If
                If currentPriority < mergeFilePriority Then
                    mergeFilePriority = currentPriority
                    mergefileWinner = d.mergefile
                End If
                If minFileNumber > d.mergefile Then minFileNumber = d.mergefile
                If maxFileNumber < d.mergefile Then maxFileNumber = d.mergefile
            End If
        Next
        ' If all of the items are from the same merge file, move to the next priority rule.
        ' Without this code, all duplicates from a single merge file may be marked as duplicates.
        If maxFileNumber = minFileNumber Then Return False
        Dim keepCount As Integer = 0
        For Each d In recordQueue.items
            If Not d.isDupe Then
                If mergefileWinner = d.mergefile Then
                    keepCount += 1
                Else
                    d.isDupe = True
                End If
            End If
        Next
        Return 1 = keepCount
    End Function
    ''' <summary>
    ''' Keeps the records whose USER_LANG equals priorities.frenchEnglish. It does nothing when the
    ''' column was not loaded or no unflagged record has that language. Unlike the other rules, it
    ''' does not skip records already flagged: it counts every matching record, flags every other
    ''' one, and returns True only when exactly one record matches.
    ''' </summary>
    Private Function PriorityLanguage(ByRef recordQueue As DUPE_QUEUE, dupeOptions As DupeOptions) As Boolean
        Dim hasLocale = False
        If Not dupeOptions.userLang Then Return False
        For Each d In recordQueue.items
            If Not d.isDupe AndAlso d.userLang = dupeOptions.priorities.frenchEnglish Then
                hasLocale = True
                Exit For
            End If
        Next
        If Not hasLocale Then Return False
        Dim keepCount As Integer = 0
        For Each d In recordQueue.items
            If d.userLang = dupeOptions.priorities.frenchEnglish Then
                keepCount += 1
            Else
                d.isDupe = True
            End If
        Next
        Return 1 = keepCount
    End Function
    ''' <summary>
    ''' Keeps the records that hold the winning value of the sequential field. The first non-blank
    ''' value seeds the keeper. A numeric value replaces a numeric keeper when larger under D or
    ''' smaller under A; other non-blank values are compared with StrComp in the same way. Returns
    ''' False when no value was found or several records hold the winner, leaving them to the next
    ''' rule.
    ''' </summary>
    Private Function PrioritySequential(ByRef recordQueue As DUPE_QUEUE, dupeOptions As DupeOptions) As Boolean
        If Not dupeOptions.sequential Then Return False
        ' Find sequential field that has smallest numbers that is not empty
        Dim sequentialKeeper = ""
        For Each d In recordQueue.items
            If Not d.isDupe Then
                ' Example under "D" with values "5", "12" and "7": "5" seeds the keeper, "12"
                ' replaces it and "7" does not, so only the record holding 12 is kept. A numeric
                ' value met while the keeper is non-numeric is ignored.
                If Not String.IsNullOrWhiteSpace(d.sequential) AndAlso String.IsNullOrWhiteSpace(sequentialKeeper) Then
                    sequentialKeeper = d.sequential
                ElseIf IsNumeric(d.sequential) Then
                    If IsNumeric(sequentialKeeper) Then
                        If dupeOptions.priorities.SequentialAsceDesc = "D" And GetAnyNumber(d.sequential) > GetAnyNumber(sequentialKeeper) Then
                            sequentialKeeper = d.sequential
                        ElseIf dupeOptions.priorities.SequentialAsceDesc = "A" And GetAnyNumber(d.sequential) < GetAnyNumber(sequentialKeeper) Then
                            sequentialKeeper = d.sequential
                        End If
                    End If
                ElseIf Not String.IsNullOrWhiteSpace(d.sequential) Then
                    ' A compare method outside Binary to Text is reset to Text in the shared
                    ' options before StrComp uses it, so later calls see the corrected value.
                    If dupeOptions.priorities.SequenceTypeOfCompare > CompareMethod.Text Or dupeOptions.priorities.SequenceTypeOfCompare < CompareMethod.Binary Then dupeOptions.priorities.SequenceTypeOfCompare = CompareMethod.Text
                    Dim compareResult = StrComp(d.sequential, sequentialKeeper, dupeOptions.priorities.SequenceTypeOfCompare)
                    If dupeOptions.priorities.SequentialAsceDesc = "D" And compareResult = 1 Then
                        sequentialKeeper = d.sequential
                    ElseIf dupeOptions.priorities.SequentialAsceDesc = "A" And compareResult = -1 Then
                        sequentialKeeper = d.sequential
                    End If
                End If
            End If
        Next
        If String.IsNullOrEmpty(sequentialKeeper) Then Return False
        Dim keepCount As Integer = 0
        For Each d In recordQueue.items
            If Not d.isDupe Then
                ' The keeper is matched by string equality. If the keeper is "5", a record holding
                ' "05" is flagged even though the two are equal as numbers.
                If sequentialKeeper = d.sequential Then
                    keepCount += 1
                Else
                    d.isDupe = True
                End If
            End If
        Next
        Return 1 = keepCount
    End Function
    ''' <summary>
    ''' Returns the length of the record field named by field: Address1 for "ADD", prov for "STATE"
    ''' or "PROV", and so on. An unknown name or a Nothing value gives 0. The values have already
    ''' been cleaned by SetRecord and by the worker, so abbreviations count at their expanded length
    ''' and postal codes without spaces.
    ''' </summary>
    Private Function dereferenceStringNameLength([record] As DUPE_RECORD, field As String) As Integer
        Dim reference As String
        Select Case field
            Case "ADD"
                reference = [record].Address1
            Case "ADD2"
                reference = [record].Address2
            Case "CITY"
                reference = [record].city
            Case "STATE", "PROV"
                reference = [record].prov
            Case "ZIP", "PC"
                reference = [record].pc
            Case "VALID"
                reference = [record].valid
            Case "IADDSTATUS"
                reference = [record].iAddStatus
            Case "FNAM"
                reference = [record].fname
            Case "LNAM"
                reference = [record].lname
            Case "NAME1"
                reference = [record].name1
            Case "NAME2"
                reference = [record].name2
            Case "NAME3"
                reference = [record].name3
            Case Else
                Return 0
        End Select
        If reference Is Nothing Then Return 0
        Return reference.Length
    End Function
    ''' <summary>
    ''' Tries each configured length field in turn. Records shorter than the longest value of that
    ''' field are flagged, and the method returns True as soon as exactly one record is left.
    ''' Example with NAME1 then LNAM: NAME1 lengths 10, 10 and 6 flag the third record, then LNAM
    ''' lengths 5 and 7 keep the second survivor. A blank entry in lengthFields, or running out of
    ''' fields, ends with False. If every value of a field is empty, all records survive it.
    ''' </summary>
    Private Function PriorityLength(ByRef recordQueue As DUPE_QUEUE, dupeOption As DupeOptions) As Boolean
        For length As Integer = 0 To dupeOption.priorities.lengthFields.Count - 1
            If String.IsNullOrWhiteSpace(dupeOption.priorities.lengthFields(length)) Then Return False
            Dim searchField As String = dupeOption.priorities.lengthFields(length).ToUpper()
            Dim maxCharCount As Integer = 0
            For Each d In recordQueue.items
                If Not d.isDupe AndAlso dereferenceStringNameLength(d, searchField) > maxCharCount Then
                    maxCharCount = dereferenceStringNameLength(d, searchField)
                End If
            Next
            ' only one contains the maximum character count
            Dim keepCount As Integer = 0
            For Each d In recordQueue.items
                If Not d.isDupe Then
                    If dereferenceStringNameLength(d, searchField) = maxCharCount Then
                        keepCount += 1
                    Else
                        d.isDupe = True
                    End If
                End If
            Next
            If 1 = keepCount Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Seed records (mergefile -1) take precedence: if the set has any, every non-seed record is
    ''' flagged. Returns True only when there is exactly one seed. With two seeds the others are
    ''' still flagged, and the rules go on to choose between the seeds.
    ''' </summary>
    Private Function IsSeedRecord(ByRef recordQueue As DUPE_QUEUE) As Boolean
        Dim keepCount As Integer = 0
        For Each d In recordQueue.items
            If -1 = d.mergefile Then
                keepCount += 1
            End If
        Next
        If keepCount > 0 Then
            For Each d In recordQueue.items
                If -1 <> d.mergefile Then
                    d.isDupe = True
                End If
            Next
            Return 1 = keepCount
        End If
        Return False
    End Function
#End Region
#Region "Report Printing"
    ''' <summary>
    ''' Print state read by PrintPageHandler, whose event arguments carry no report values. printDoc
    ''' is the document being printed, printCopy the number of the copy being drawn and printFont
    ''' the fixed-width report font.
    ''' </summary>
    Dim printDoc As PrintDocument
    Dim printCopy As Integer
    Dim printPage As Short
    Dim printFont As Font
    Private Structure DUPE_PRINT_STATS
        Public totalRec As Long
        Public dupeRec As Long
        Public remainRec As Long
        Public file2count As Integer
        Public dupeOption As DupeOptions
    End Structure
    ''' <summary>
    ''' Snapshot of the counts and options for the page handler, filled by PrintDupeReport before
    ''' printing starts.
    ''' </summary>
    Dim printDupeStats As DUPE_PRINT_STATS
    ''' <summary>
    ''' Set to 1 by CreateDupeMatrixReport when seed records (mergefile -1) exist, otherwise 0. The
    ''' matrix reports add it to the file count to size their grids.
    ''' </summary>
    Dim hasSeedDupes As Short
    ''' <summary>
    ''' Lists the checked standard fields, e.g. "Ignore Rurals, City, Postal Code", with each label
    ''' passed through Lt and ", " only between entries. Returns an empty string when no standard
    ''' field is set.
    ''' </summary>
    Public Function MakeStandardOptionsString(dupeOption As DupeOptions) As String
        MakeStandardOptionsString = ""
        If dupeOption.ignoreRural Then MakeStandardOptionsString = MakeStandardOptionsString & If(Trim(MakeStandardOptionsString) <> "", ", ", "") & Lt("Ignore Rurals")
        If dupeOption.checkAddress1 Then MakeStandardOptionsString = MakeStandardOptionsString & If(Trim(MakeStandardOptionsString) <> "", ", ", "") & Lt("Address 1")
        If dupeOption.checkAddress2 Then MakeStandardOptionsString = MakeStandardOptionsString & If(Trim(MakeStandardOptionsString) <> "", ", ", "") & Lt("Address 2")
        If dupeOption.checkCity Then MakeStandardOptionsString = MakeStandardOptionsString & If(Trim(MakeStandardOptionsString) <> "", ", ", "") & Lt("City")
        If dupeOption.checkProv Then MakeStandardOptionsString = MakeStandardOptionsString & If(Trim(MakeStandardOptionsString) <> "", ", ", "") & Lt("Province")
        If dupeOption.checkPC Then MakeStandardOptionsString = MakeStandardOptionsString & If(Trim(MakeStandardOptionsString) <> "", ", ", "") & Lt("Postal Code")
    End Function
    ''' <summary>
    ''' Follows the same pattern for the extra options. The quick-dupe line always adds either
    ''' "Perform Quick Dupe" or "Perform Extensive Dupe", so one of the two always appears.
    ''' </summary>
    Public Function MakeExtraOptionsString(dupeOption As DupeOptions) As String
        MakeExtraOptionsString = ""
        If dupeOption.partialName Then MakeExtraOptionsString = Lt("Partial Names")
        If dupeOption.doubleBlankExclude Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Blank names are excluded from duplicate process"), Lt("Blank names are excluded from duplicate process"))
        If dupeOption.blankNamesAreDupes Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Blank Names are Duplicates"), Lt("Blank Names are Duplicates"))
        If dupeOption.performPreCorrection Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Perform Precorrection"), Lt("Perform Precorrection"))
        If dupeOption.quickDupe Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Perform Quick Dupe"), Lt("Perform Quick Dupe")) Else MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Perform Extensive Dupe"), Lt("Perform Extensive Dupe"))
        If dupeOption.checkFname Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("First Name"), Lt("First Name"))
        If dupeOption.checkLname Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Last Name"), Lt("Last Name"))
        If dupeOption.checkName1 Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Name 1"), Lt("Name 1"))
        If dupeOption.checkName2 Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Name 2"), Lt("Name 2"))
        If dupeOption.checkName3 Then MakeExtraOptionsString = If(Trim(MakeExtraOptionsString) <> "", MakeExtraOptionsString & ", " & Lt("Name 3"), Lt("Name 3"))
    End Function
    ''' <summary>
    ''' Prints the duplicate report for a finished run. Remaining records are the initial count
    ''' minus the duplicates, and a kill-file count of 0 selects the duplicate wording.
    ''' </summary>
    Public Sub doJWizPrintDupeReport(dupeOption As DupeOptions, dupeResults As DupeResults)
        On Error GoTo handler
        PrintDupeReport(dupeResults.InitialRecordCount, dupeResults.DupeCount, dupeResults.InitialRecordCount - dupeResults.DupeCount, 0, dupeOption, dupeOption.dupeReportFilename)
        Exit Sub

handler:
        GenericError(Err, "IADD:2034")
    End Sub
    ''' <summary>
    ''' Interactive runs show the print dialog and, unless it is cancelled, print through
    ''' PrintPageHandler. Automation writes the same lines as text to dupeFilename in the system
    ''' default encoding. A positive file2count switches the wording to the subtraction report.
    ''' </summary>
    Public Sub PrintDupeReport(totalRec As Long, dupeRec As Long, remainRec As Long, ByRef file2count As Integer, dupeOption As DupeOptions, Optional ByRef dupeFilename As String = Nothing)
        Dim prnt As New PrintDialog
        Try
            If Not typeAutomate.Automation_ON Then
                printDoc = New PrintDocument
                prnt.PrinterSettings = printDoc.PrinterSettings
                prnt.AllowPrintToFile = True
                prnt.AllowSelection = False
                prnt.AllowSomePages = False
                If prnt.ShowDialog() <> DialogResult.OK Then Exit Sub
                ' printCopy starts at 1, and PrintPageHandler raises it after each page and asks
                ' for another page until the dialog's copy count is reached. Three copies print
                ' pages with printCopy at 1, 2 and 3.
                printCopy = 1
                printFont = New Font(New FontFamily("Courier New"), 10, FontStyle.Regular, GraphicsUnit.Point)
                With printDupeStats
                    .totalRec = totalRec
                    .dupeRec = dupeRec
                    .remainRec = remainRec
                    .file2count = file2count
                    .dupeOption = dupeOption
                End With
                ' Print draws through this handler, which reads the printDupeStats and printFont
                ' values set just above, so those must be filled before Print is called.
                AddHandler printDoc.PrintPage, AddressOf PrintPageHandler
                printDoc.Print()
                RemoveHandler printDoc.PrintPage, AddressOf PrintPageHandler
            Else
                Dim report As New System.Text.StringBuilder
                report.AppendLine()
                If file2count > 0 Then
                    report.AppendLine(Center(Lt("Subtraction Report"), 40))
                Else
                    report.AppendLine(Center(Lt("Duplicate Removal Report"), 40))
                End If
                report.AppendLine("")
                report.AppendLine(Lt("Standard Options") + " : " + MakeStandardOptionsString(dupeOption))
                report.AppendLine(Lt("Extra Options") + " : " + MakeExtraOptionsString(dupeOption))
                ' After DupeCheckThreaded, percentMatch holds 1 - percent / 100, so this prints
                ' the user's percent back: 0.2 gives 80%.
                report.AppendLine(Lt("Match Percent") + " : " + CStr(100.0 * (1.0 - dupeOption.percentMatch)) + "%")
                report.AppendLine("")
                report.AppendLine(Lt("Total Number of Records Before Deletion") + " : " + CStr(totalRec))
                If file2count > 0 Then
                    report.AppendLine(Lt("Deleted Common Records") + " : " + CStr(dupeRec))
                Else
                    report.AppendLine(Lt("Deleted Duplicate Records") + " : " + CStr(dupeRec))
                End If
                If file2count > 0 Then
                    report.AppendLine(Lt("Deleted Records from Kill File") + " : " + CStr(file2count))
                End If
                report.AppendLine(Lt("Total Number of Records After Deletion") + " : " + CStr(remainRec))
                ' Automation mode writes a plain text file in Encoding.Default instead of
                ' printing, replacing any file with that name.
                System.IO.File.WriteAllText(dupeFilename, report.ToString(), System.Text.Encoding.Default)
            End If
        Catch ex As Exception
            GenericException(ex, Lt("Error occurred while generating Dupe Report"))
        End Try
    End Sub
    ''' <summary>
    ''' Recounts the table after a run: all rows, flagged duplicates, kept members of duplicate
    ''' groups and common rows. The deleted count is carried over from dupeResult, and a new object
    ''' is returned.
    ''' </summary>
    Public Function ResetDupeResults(ByRef db As DBADO, ByRef dupeResult As DupeResults) As DupeResults
        Dim iAddTotal As Long = db.getCountFromSSQL("SELECT count(*) FROM addlist")
        Dim DupTotal As Long = db.getCountFromSSQL("SELECT count(*) FROM addlist WHERE dupes > 0 AND IsDupe=true")
        Dim NoDupTotal As Long = db.getCountFromSSQL("SELECT count(*) FROM addlist WHERE dupes > 0 AND IsDupe=false")
        Dim KillTotal As Long = db.getCountFromSSQL("SELECT count(*) FROM addlist WHERE IsCommon=true")
        Return New DupeResults("", iAddTotal, DupTotal, NoDupTotal, dupeResult.DupesDeleted, KillTotal)
    End Function
    ''' <summary>
    ''' Draws one copy of the report on one page, with the same lines in the same order as the
    ''' automation text version. It starts 10 units from the top-left and moves down by the height
    ''' of "|" times GetPrintingVerticalSpacing for each line.
    ''' </summary>
    Private Sub PrintPageHandler(sender As Object, args As PrintPageEventArgs)
        Dim start As Single = 10
        Dim top As Single = 10
        Dim nextLine As Single = CSng(args.Graphics.MeasureString("|", printFont).Height * GetPrintingVerticalSpacing)
        Dim brush As Brush = New SolidBrush(System.Drawing.Color.Black)
        If printDupeStats.file2count > 0 Then
            PrintCentered(args.Graphics, printFont, brush, Lt("Subtraction Report"), top)
        Else
            PrintCentered(args.Graphics, printFont, brush, Lt("Duplicate Removal Report"), top)
        End If
        top += nextLine * 2
        With args.Graphics
            .DrawString(Lt("Standard Options") + " : " + MakeStandardOptionsString(printDupeStats.dupeOption), printFont, brush, start, top)
            top += nextLine
            .DrawString(Lt("Extra Options") + " : " + MakeExtraOptionsString(printDupeStats.dupeOption), printFont, brush, start, top)
            top += nextLine
            .DrawString(Lt("Match Percent") + " : " + CStr(100.0 * (1.0 - printDupeStats.dupeOption.percentMatch)) + "%", printFont, brush, start, top)
            top += nextLine
            top += nextLine
            .DrawString(Lt("Total Number of Records Before Deletion") + " : " + CStr(printDupeStats.totalRec), printFont, brush, start, top)
            top += nextLine
            If printDupeStats.file2count > 0 Then
                .DrawString(Lt("Deleted Common Records") + " : " + CStr(printDupeStats.dupeRec), printFont, brush, start, top)
            Else
                .DrawString(Lt("Deleted Duplicate Records") + " : " + CStr(printDupeStats.dupeRec), printFont, brush, start, top)
            End If
            top += nextLine
            If printDupeStats.file2count > 0 Then
                .DrawString(Lt("Deleted Records from Kill File") + " : " + CStr(printDupeStats.file2count), printFont, brush, start, top)
                top += nextLine
            End If
            .DrawString(Lt("Total Number of Records After Deletion") + " : " + CStr(printDupeStats.remainRec), printFont, brush, start, top)
        End With
        ' Asks for another page until the printer's copy count is reached, so each copy is printed
        ' as a separate page.
        printCopy += 1
        If printCopy <= printDoc.PrinterSettings.Copies Then args.HasMorePages = True
    End Sub
    ''' <summary>
    ''' Writes the duplicate report as a PDF to a uniquely named file in the work folder and returns
    ''' that path. Positions passed to PrintText are in the units chosen by SetScaleMode. Using
    ''' disposes the printer object after the document is ended.
    ''' </summary>
    Public Function ShowDupeReport(ByRef dupeOption As DupeOptions, ByRef dupeResults As DupeResults) As String
        Dim objPrinterParam As New OBJPrinterParam With {
            .objType = 7,
            .fileName = GenerateUniqueFileName(GetWorkPath(String.Empty), "", ".pdf")
        }
        Using pdf As New OBJPrinter()
            pdf.Constructor(objPrinterParam)
            pdf.SetScaleMode(5)
            pdf.StartPage(1, 1)
            pdf.Setfont("Courier New", 8, False, False)
            pdf.PrintText(Lt("Duplicate Removal Report"), 3.5, 0.25)
            pdf.PrintText(Lt("Standard Options : ") & MakeStandardOptionsString(dupeOption), 0.25, 0.75)
            pdf.PrintText(Lt("Extra Options : ") & MakeExtraOptionsString(dupeOption), 0.25, 1.0)
            pdf.PrintText(Lt("Match Percent : ") & CStr(100.0 * (1.0 - dupeOption.percentMatch)) & "%", 0.25, 1.25)
            pdf.PrintText(Lt("Total Number of Records Before Deletion : ") & CStr(dupeResults.InitialRecordCount), 0.25, 1.75)
            ' DupeCheckThreaded resets dupes.deFlaggedDupes to 0, so the deflagged note appears
            ' only when a non-zero count has been set after the run.
            If dupes.deFlaggedDupes <> 0 Then
                pdf.PrintText(Lt("Deleted Duplicate Records : ") & CStr(dupeResults.DupesDeleted) & " (" & dupes.deFlaggedDupes & Lt(" Manually Deflagged) "), 0.25, 2.0)
            Else
                pdf.PrintText(Lt("Deleted Duplicate Records : ") & CStr(dupeResults.DupesDeleted), 0.25, 2.0)
            End If
            pdf.PrintText(Lt("Total Number of Records After Deletion : ") & CStr(dupeResults.InitialRecordCount - dupeResults.DupesDeleted), 0.25, 2.25)
            pdf.EndDoc()
        End Using
        Return objPrinterParam.fileName
    End Function
    ''' <summary>
    ''' Subtraction version of the report. The common and kill-file counts come from the dupes
    ''' values, and the remaining count is the initial count minus both. Returns the PDF path.
    ''' </summary>
    Public Function ShowCommonReport(dupeOption As DupeOptions, dupeResults As DupeResults) As String
        Dim pdf As New OBJPrinter()
        Dim objPrinterParam As New OBJPrinterParam With {
            .objType = 7,
            .fileName = GenerateUniqueFileName(GetWorkPath(String.Empty), "", ".pdf")
        }

        pdf.Constructor(objPrinterParam)
        pdf.SetScaleMode(5)
        pdf.StartPage(1, 1)
        pdf.Setfont("Courier New", 8, False, False)
        pdf.PrintText("Subtraction Report", 3.75, 0.25)
        pdf.PrintText(Lt("Standard Options : ") & MakeStandardOptionsString(dupeOption), 0.25, 0.75)
        pdf.PrintText(Lt("Extra Options : ") & MakeExtraOptionsString(dupeOption), 0.25, 1.0)
        pdf.PrintText(Lt("Match Percent : ") & dupes.percent & "%", 0.25, 1.25)
        pdf.PrintText(Lt("Total Number of Records Before Deletion : ") & CStr(dupeResults.InitialRecordCount), 0.25, 1.75)
        pdf.PrintText(Lt("Deleted Common Records : ") & CStr(dupes.subtractCount), 0.25, 2.0)
        pdf.PrintText(Lt("Deleted Records from Kill File: ") & CStr(dupes.file2count), 0.25, 2.25)
        pdf.PrintText(Lt("Total Number of Records After Deletion : ") & CStr(dupeResults.InitialRecordCount - dupes.subtractCount - dupes.file2count), 0.25, 2.5)
        pdf.EndDoc()
        Return objPrinterParam.fileName
    End Function
    ''' <summary>
    ''' Draws dupeMatrix as a grid with one row and one column per active file, plus the seed slot
    ''' when seed records exist. File names label the columns above the grid and the rows on the
    ''' left, looked up with getFileName(index + 1). The cell at row x, column y shows dupeMatrix(x,
    ''' y): records of file x grouped under a keeper from file y.
    ''' </summary>
    Public Function ShowLocationMatrix(ByRef dupeResult As DupeResults) As String
        Dim pdf As New OBJPrinter()
        Dim objPrinterParam As New OBJPrinterParam With {
            .objType = 7,
            .fileName = GenerateUniqueFileName(GetWorkPath(String.Empty), "", ".pdf")
        }
        pdf.Constructor(objPrinterParam)
        pdf.SetScaleMode(5)
        pdf.StartPage(1, 1)
        pdf.Setfont("Courier New", 8, False, False)
        Dim x As Integer
        Dim y As Integer
        Dim startRow As Double
        Dim startCol As Double
        Dim spaceRow As Double
        Dim spaceCol As Double
        Dim move As Double
        Dim labelOffset As Double
        Dim fileCount As Integer = ImpFile.mergedFiles.countActive() + hasSeedDupes
        Dim columns As Integer = fileCount
        startRow = 2.0
        startCol = 2.0
        move = 0.025
        labelOffset = 0.2
        spaceRow = 0.2
        spaceCol = 0.6
        Dim totalWidth As Double = spaceCol * columns
        Dim linesPerColumn As Double = 0.5 + spaceRow * fileCount

        Dim rowsPerPage As Integer = Ceiling(totalWidth / 8)
        Dim colsPerPage As Integer = Ceiling(linesPerColumn / 10.5)

        ' draw the table to have just one page across
        pdf.LineBox(startCol, startRow, columns * spaceCol, fileCount * spaceRow, Color.Black.ToArgb())

        ' draw rows
        For x = 1 To fileCount
            pdf.LineBox(startCol, startRow + x * spaceRow, columns * spaceCol, 0, Color.Black.ToArgb())
        Next x
        ' draw columns
        For y = 1 To columns
            pdf.LineBox(startCol + y * spaceCol, startRow, 0, fileCount * spaceRow, Color.Black.ToArgb())
        Next y
        For y = 0 To columns - 1
            pdf.PrintRotatedText(StripPathName(ImpFile.mergedFiles.getFileName(y + 1)), startCol + labelOffset + y * spaceCol, startRow - labelOffset, 60)
        Next
        ' print file names in columns and rows
        For x = 0 To fileCount - 1
            pdf.PrintText(StripPathName(ImpFile.mergedFiles.getFileName(x + 1)), 0.25, startRow + move + x * spaceRow)
        Next x
        ' The outer loop walks the columns and the inner one the rows, printing each count inside
        ' its cell.
        For y = 0 To UBound(dupes.dupeMatrix, 1) Step 1
            For x = 0 To UBound(dupes.dupeMatrix, 2) Step 1
                pdf.PrintText(dupes.dupeMatrix(x, y).ToString.Trim(), startCol + move + y * spaceCol, startRow + move + x * spaceRow)
            Next x
        Next y
        pdf.EndDoc()
        pdf = Nothing
        Return objPrinterParam.fileName
    End Function
    ''' <summary>
    ''' Draws dupeMultiMatrix with one column per file, plus the seed slot when seed records exist,
    ''' and one row per group-size bucket. Each row is labelled with a size, and the last row is
    ''' labelled with a trailing "+".
    ''' </summary>
    Public Function ShowMultipleMatrix(ByRef dupeOption As DupeOptions, ByRef dupeResult As DupeResults) As String
        Dim pdf As New OBJPrinter()
        Dim objPrinterParam As New OBJPrinterParam With {
            .objType = 7,
            .fileName = GenerateUniqueFileName(GetWorkPath(String.Empty), "", ".pdf")
        }
        pdf.Constructor(objPrinterParam)
        pdf.SetScaleMode(5)
        pdf.StartPage(1, 1)
        pdf.Setfont("Courier New", 8, False, False)
        Dim x As Integer
        Dim y As Integer
        Dim startRow As Double
        Dim startCol As Double
        Dim spaceRow As Double
        Dim spaceCol As Double
        Dim move As Double
        Dim labelOffset As Double
        ' dupeGroups is the upper bound of the first dimension, 10, so the grid has dupeGroups + 1
        ' rows.
        Dim dupeGroups As Integer = UBound(dupes.dupeMultiMatrix, 1)
        Dim columns As Integer = ImpFile.mergedFiles.countActive() + hasSeedDupes
        startRow = 2.0
        startCol = 2.0
        move = 0.025
        labelOffset = 0.2
        spaceRow = 0.2
        spaceCol = 0.6
        pdf.LineBox(startCol, startRow, columns * spaceCol, (dupeGroups + 1) * spaceRow, Color.Black.ToArgb())
        For x = 1 To dupeGroups
            pdf.LineBox(startCol, startRow + x * spaceRow, columns * spaceCol, 0, Color.Black.ToArgb())
        Next x
        For y = 1 To columns - 1
            pdf.LineBox(startCol + y * spaceCol, startRow, 0, (dupeGroups + 1) * spaceRow, Color.Black.ToArgb())
        Next y
        For y = 0 To columns - 1
            pdf.PrintRotatedText(StripPathName(ImpFile.mergedFiles.getFileName(y + 1)), startCol + labelOffset + y * spaceCol, startRow - labelOffset, 60)
        Next y
        ' print group labels in rows
        For x = 0 To dupeGroups - 1
            pdf.PrintText(CStr(x + 1) & "x", 0.25, startRow + move + x * spaceRow)
        Next x
        pdf.PrintText(CStr(dupeGroups - 1 + 1) & "x+", 0.25, startRow + move + dupeGroups * spaceRow)
        For y = 0 To UBound(dupes.dupeMultiMatrix, 1) Step 1
            For x = 0 To UBound(dupes.dupeMultiMatrix, 2) Step 1
                pdf.PrintText(dupes.dupeMultiMatrix(y, x).ToString.Trim(), startCol + move + x * spaceCol, startRow + move + y * spaceRow)
            Next x
        Next y
        pdf.EndDoc()
        pdf = Nothing
        Return objPrinterParam.fileName
    End Function
#End Region

    ''' <summary>
    ''' Deletes every flagged row, adds the number removed to DupesDeleted and lowers the record
    ''' count shown on the main form by the same amount. Both updates read RecordsAffected from the
    ''' delete.
    ''' </summary>
    Public Sub deleteDupe(ByRef dupeResult As DupeResults)
        ImpFile.DbTemp.Execute("delete from Addlist where IsDupe = True")
        dupeResult.DupesDeleted += ImpFile.DbTemp.RecordsAffected
        ImpFile.recordcount -= ImpFile.DbTemp.RecordsAffected
        GetFormMainMenu().lblRecordCount.Text = CStr(ImpFile.recordcount)
    End Sub

    ''' <summary>
    ''' Counts the rows that belong to the kill files and prints the subtraction report with that
    ''' count. Remaining records are the initial count minus the subtraction records minus the
    ''' kill-file count. The recordset is closed in Finally on every path, including the early exit.
    ''' </summary>
    Public Sub DoPrintCommonReport(dupeOption As DupeOptions, dupeResults As DupeResults, Optional ByRef dupeFilename As String = Nothing)
        Dim file2count As Integer
        Dim rs As ADODB.Recordset = Nothing
        Try
            rs = ImpFile.DbTemp.OpenRecordSet("select count(*) as FILE2COUNT " & "from addlist where " & DupeGetKillFiles("mergefile", "=", dupeOption))

            ' BOF and EOF together mean the query returned no row.
            If rs.BOF And rs.EOF Then
                MsgBox(Lt("Error, no count returned"), vbExclamation, Lt("Error"))
                Exit Sub
            Else
                file2count = FVIADODB(rs.Fields("FILE2COUNT"), 0)
            End If
            PrintDupeReport(dupeResults.InitialRecordCount, dupeResults.SubtractionRecords, dupeResults.InitialRecordCount - dupeResults.SubtractionRecords - file2count, file2count, dupeOption, dupeFilename)
        Catch ex As Exception
            GenericError(Err, "IADD:2034")
        Finally
            If rs IsNot Nothing Then rs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the subtraction result from the work table: first the rows marked IsCommon, then
    ''' every row of a kill file, then the kill files themselves from the merged file list. The
    ''' priority array is rebuilt as one 0 per remaining active file, and the table is reopened so
    ''' the record count and the main form label match it.
    ''' </summary>
    Public Sub doSubtract(dupeOptions As DupeOptions)
        ImpFile.DbTemp.Execute("delete from addlist where IsCommon<>false", True)
        ' DupeGetKillFiles may add the last merge ID to ImpFile.dupeOptions.killFileList when that
        ' list is empty. The loop below reads the same list afterwards, so a file added this way
        ' is also removed from the merged list.
        ImpFile.DbTemp.Execute("delete from addlist where " & DupeGetKillFiles("mergefile", "=", dupeOptions), True)
        For Each fileNumer In ImpFile.dupeOptions.killFileList
            Dim killFileNumber As Short = CShort(fileNumer)
            ImpFile.mergedFiles.Remove(killFileNumber)
        Next
        ImpFile.dupeOptions.priorities.dupeMergeFilePriorityArray.Clear()
        For i As Integer = 0 To ImpFile.mergedFiles.countActive() - 1
            ImpFile.dupeOptions.priorities.dupeMergeFilePriorityArray.Add(0)
        Next
        If ImpFile.Rstemp IsNot Nothing Then
            ImpFile.Rstemp.Close()
            ImpFile.Rstemp = ImpFile.dbADO.OpenTable("addlist", False, False)
        End If
        ImpFile.recordcount = ImpFile.Rstemp.RecordCount
        GetFormMainMenu().lblRecordCount.Text = ImpFile.recordcount.ToString()
    End Sub
#Region "Threading Initialization"
    ''' <summary>
    ''' Groups waiting for a worker; the loader adds them and workers take from the front. This list
    ''' is also the lock that guards nextDupeNumber.
    ''' </summary>
    Dim toBeProcessedQueue As New List(Of DUPE_QUEUE)
    ''' <summary>
    ''' Finished dupe sets, each already resolved by DupePriority, waiting for the writer loop in
    ''' DupeCheckThreaded.
    ''' </summary>
    Dim processedQueue As New List(Of DUPE_QUEUE)
    ''' <summary>
    ''' Next unused dupe number. It is reset to 1 for each run, so nextDupeNumber - 1 is the number
    ''' of dupe numbers handed out.
    ''' </summary>
    Dim nextDupeNumber As Integer = 1
    ''' <summary>
    ''' True when workers compare every pair in a group, False when each record is compared only
    ''' with its neighbour. It is set before the first group is queued.
    ''' </summary>
    Dim exhaustiveEnabled As Boolean
    Const dupeCheckMaxThreads As Integer = 10
    ''' <summary>
    ''' The array's upper bound is dupeCheckMaxThreads. The manage, count and clean routines use
    ''' slots 0 to dupeCheckMaxThreads - 1.
    ''' </summary>
    Dim dupeCheckThreads(dupeCheckMaxThreads) As Threading.Thread
#End Region
#Region "Dupe Main"
    ''' <summary>
    ''' Runs a whole duplicate check and returns its counts or an error message. It converts the
    ''' match percent, optionally precorrects, reopens the database, builds and sorts the selection,
    ''' and splits it into groups for the workers. It then writes the resolved sets back, marks
    ''' common records and builds the matrices. Once setup has started, the Finally block undoes the
    ''' precorrection if it ran, restores the setup and joins the workers on every exit.
    ''' </summary>
    Public Function DupeCheckThreaded(ByRef dupeOption As DupeOptions, ByRef shpprogress As ProgressBar, ByRef lblStatus As Label) As DupeResults
        Dim err_handle As String
        Dim lastProgress As Integer = 0
        Dim sqlStatement As String
        Dim originalWorkTable As String
        Dim arrNameLengthExclude As String
        Dim dupeCount As Integer = 0
        Dim subtractCount As Long = 0
        Dim file2count As Integer = 0
        Dim dupesDeleted As Integer = 0
        nextDupeNumber = 1
        ImpFile.dupeOptions = dupeOption
        ' boolean array containing which of the name fields exists in the table.
        Dim NameFieldsExists() As Boolean
        Dim selectNames As String
        Dim orderByNames = ""
        Dim cancelled = False
        ' The user's percent becomes the allowed difference ratio used by CheckDupe, so 80 becomes
        ' 0.2. dupeOption is ByRef, so the caller keeps the converted value, and passing the same
        ' options in again converts it a second time.
        dupeOption.percentMatch = 1 - dupeOption.percentMatch / 100
        If Not (dupeOption.checkAddress1 Or dupeOption.checkAddress2 Or dupeOption.checkCity Or dupeOption.checkProv Or dupeOption.checkPC Or
                    dupeOption.checkFname Or dupeOption.checkLname Or dupeOption.checkName1 Or dupeOption.checkName2 Or dupeOption.checkName3) Then
            ' Returns before any work when no field is selected for comparison.
            Return New DupeResults(Lt("You must select at least one field to check duplicates for"), dupeCount, file2count, nextDupeNumber - 1, dupesDeleted, subtractCount)
        End If
        SetMainCaption(Lt("Processing Dupes"))
        Dim message = Lt("Processing Duplicates (Searching for Duplicates)")
        If lblStatus IsNot Nothing Then lblStatus.Text = message
        SetPBar(message)
        Application.DoEvents()
        Try
            Setup_Disable()
            ' Precorrection runs only when the option is set and ImpFile.LastState is 2.
            If dupeOption.performPreCorrection AndAlso ImpFile.LastState = 2 Then
                Try
                    SetPBar(Lt("Setting Precorrection for Duplicates"))
                    If ImpFile.currentCountryMode = "CA_DB" Then
                        ' correct the file
                        MovePBarCaption(1, Lt("Processing Dupes (Normalization / Correction)"))
                        err_handle = PCADCorrectDBForDupe()

                        ' A cancelled correction returns before cancelled is set, so nothing is
                        ' uncorrected on that path.
                        If correctionCACancelled Then
                            Return New DupeResults(Lt("Dupe aborted."), dupeCount, file2count, nextDupeNumber - 1, dupesDeleted, subtractCount)
                        End If

                        ' cancelled records that precorrection ran. The outer Finally then calls
                        ' DoUncorrect, however the method leaves.
                        cancelled = True
                        If (String.IsNullOrWhiteSpace(err_handle)) Then
                            ' good continue
                        Else
                            Return New DupeResults(Lt("Unable to Precorrect.") & Environment.NewLine & err_handle, dupeCount, file2count, nextDupeNumber - 1, dupesDeleted, subtractCount)
                        End If
                    ElseIf ImpFile.currentCountryMode = "US_DB" Then
                        ' correct the file
                        cancelled = True
                        Dim bErrorFound As Boolean = False
                        Dim jobSyncProgressStep As New List(Of PBarSet)({New PBarSet(shpprogress, lblStatus)})
                        ProcessUScorrection(
                            bErrorFound,
                            jobSyncProgressStep,
                            Nothing,
                            Nothing)

                    End If
                Catch ex As Exception
                    GenericError(Err, "IADD:2002.1")
                    Return New DupeResults(Err.Description, dupeCount, file2count, nextDupeNumber - 1, dupesDeleted, subtractCount)
                Finally
                    UnsetPBar()
                End Try
            End If
            If shpprogress IsNot Nothing Then shpprogress.Value = 0
            Application.DoEvents()
            originalWorkTable = ImpFile.rsADO.Source.ToString()
            ' CompactPJF runs only when CloseADO returns True. OpenADO reopens the connection
            ' either way.
            If ImpFile.CloseADO() Then CompactPJF(ImpFile.WorkName)
            ImpFile.OpenADO()
            Try
                selectNames = ""
                arrNameLengthExclude = ""
                ' Slots 0 to 4 tell SetRecord which name columns exist, in the order FNAM, LNAM,
                ' NAME1, NAME2, NAME3.
                ReDim NameFieldsExists(5)
                NameFieldsExists(0) = DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM")
                NameFieldsExists(1) = DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM")
                NameFieldsExists(2) = DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1")
                NameFieldsExists(3) = DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2")
                NameFieldsExists(4) = DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3")
                ' Each existing name column is selected. A checked one is also sorted descending
                ' and adds a "not empty" test to the blank-name filter.
                If NameFieldsExists(2) Then
                    selectNames = selectNames + ", [NAME1]  "
                    If dupeOption.checkName1 Then
                        orderByNames = orderByNames + ", [NAME1] desc "
                        ' Each test has the form "iif(field is null, 0, iif(field = '', 0, 1)) = 1
                        ' or ", which is true for a non-empty name.
                        arrNameLengthExclude = arrNameLengthExclude + " iif([NAME1] is null, 0, iif([NAME1] = '', 0, 1)) = 1 or "
                    End If
                End If
                If NameFieldsExists(3) Then
                    selectNames = selectNames + ", [NAME2] "
                    If dupeOption.checkName2 Then
                        orderByNames = orderByNames + ", [NAME2] desc "
                        arrNameLengthExclude = arrNameLengthExclude + " iif([NAME2] is null, 0, iif([NAME2] = '', 0, 1)) = 1 or "
                    End If
                End If
                If NameFieldsExists(4) Then
                    selectNames = selectNames + ", [NAME3] "
                    If dupeOption.checkName3 Then
                        orderByNames = orderByNames + ", [NAME3] desc "
                        arrNameLengthExclude = arrNameLengthExclude + " iif([NAME3] is null, 0, iif([NAME3] = '', 0, 1)) = 1 or "
                    End If
                End If
                If NameFieldsExists(1) Then
                    selectNames = selectNames + ", [LNAM] "
                    If dupeOption.checkLname Then
                        orderByNames = orderByNames + ", [LNAM] desc "
                        arrNameLengthExclude = arrNameLengthExclude + " iif([LNAM] is null, 0, iif([LNAM] = '', 0, 1)) = 1 or "
                    End If
                End If
                If NameFieldsExists(0) Then
                    selectNames = selectNames + ", [FNAM] "
                    If dupeOption.checkFname Then
                        orderByNames = orderByNames + ", [FNAM] desc "
                        arrNameLengthExclude = arrNameLengthExclude + " iif([FNAM] is null, 0, iif([FNAM] = '', 0, 1)) = 1 or "
                    End If
                End If
                ' Cutting the last three characters removes the trailing "or ", leaving a complete
                ' OR chain.
                If arrNameLengthExclude <> "" Then arrNameLengthExclude = Mid(arrNameLengthExclude, 1, Len(arrNameLengthExclude) - 3)
                If DoesColumnExistInRecordset(ImpFile.Rstemp, "USER_LANG") Then
                    selectNames = selectNames + ", [USER_LANG] "
                    ' Setting userLang and sequential tells SetRecord that these columns are in
                    ' the selection, and enables PriorityLanguage and PrioritySequential.
                    dupeOption.userLang = True
                End If
                If DoesColumnExistInRecordset(ImpFile.Rstemp, dupeOption.priorities.SequentialField) Then
                    selectNames = selectNames + ", [" + dupeOption.priorities.SequentialField + "] "
                    dupeOption.sequential = True
                End If
                If "US_DB" = ImpFile.currentCountryMode Then
                    ' US_DB mode reads STATE and ZIP and selects '' as iAddStatus, so SetRecord
                    ' finds the same column names in either mode.
                    selectNames = " [iAddressID], [Dupes], [isdupe], [add], [add2], [city], [STATE], [ZIP], [addtype], [mergefile], [Valid], '' as iAddStatus, [StreetNumber], [StreetName], [StreetType], [StreetDir], [SUITE], [POBOXNUMBER], [RRNUMBER]" + selectNames
                Else
                    selectNames = " [iAddressID], [Dupes], [isdupe], [add], [add2], [city], [prov], [pc], [addtype], [mergefile], [Valid], [iAddStatus], [StreetNumber], [StreetName], [StreetType], [StreetDir], [SUITE], [POBOXNUMBER], [RRNUMBER]" + selectNames
                End If
                If DoesColumnExistInRecordset(ImpFile.Rstemp, dupeOption.priorities.SequentialField) Then
                    If Not selectNames.ToUpper.Contains(dupeOption.priorities.SequentialField.ToUpper) Then
                        selectNames = selectNames + ", [" + dupeOption.priorities.SequentialField + "]"
                    End If
                End If
                Dim strOrderBy As String = String.Empty

                ' The sort keys put rows that share a postal code or province next to each other,
                ' which the grouping loop below needs. The parsed address parts and address lines
                ' come next, so similar addresses sit side by side for neighbour comparison.
                If dupeOption.checkPC Then
                    strOrderBy = strOrderBy + If("US_DB" = ImpFile.currentCountryMode, ", [ZIP]", ", [pc]")
                End If
                If dupeOption.checkProv Then
                    strOrderBy = strOrderBy + If("US_DB" = ImpFile.currentCountryMode, ", [STATE]", ", [prov]")
                End If
                If dupeOption.checkAddress1 Or dupeOption.checkAddress2 Then
                    strOrderBy = strOrderBy + ", [POBOXNUMBER], [RRNUMBER], [StreetName], [StreetType], [StreetDir], [StreetNumber], [suite]"
                End If
                If dupeOption.checkAddress1 Then strOrderBy = strOrderBy + ", [add]"
                If dupeOption.checkAddress2 Then strOrderBy = strOrderBy + ", [add2]"
                ' Mid from position 3 drops the leading ", ".
                If Not String.IsNullOrWhiteSpace(strOrderBy) Then strOrderBy = Mid(strOrderBy, 3)

                ' Initialize the dupes field to 0 to find records that are not duplicates
                ImpFile.DbTemp.Execute("UPDATE ADDLIST SET [dupes] = 0, [IsDupe] = false, [IsCommon] = false")
                sqlStatement = "SELECT  " & selectNames & " FROM addlist "
                ' With doubleBlankExclude, rows whose checked name fields are all empty are not
                ' loaded at all and keep dupes 0.
                If dupeOption.doubleBlankExclude AndAlso Not String.IsNullOrWhiteSpace(arrNameLengthExclude) Then
                    sqlStatement += "WHERE (" & arrNameLengthExclude & ") "
                End If
                ' [mergefile] and [iAddressID] always end the ORDER BY, so within equal keys,
                ' records are ordered by merge file and then by ID. With checkPC, checkAddress1
                ' and a checked LNAM it reads "ORDER BY [pc], [POBOXNUMBER], [RRNUMBER],
                ' [StreetName], [StreetType], [StreetDir], [StreetNumber], [suite], [add], [LNAM]
                ' desc , [mergefile], [iAddressID]".
                sqlStatement += "ORDER BY " & If(strOrderBy = "", If(String.IsNullOrWhiteSpace(orderByNames), String.Empty, Mid(orderByNames, 3) & ", "), strOrderBy & orderByNames & ", ") & "[mergefile], [iAddressID]"
                Dim dupeTable = ImpFile.DbTemp.GetDataTable(sqlStatement)
                dupeCount = dupeTable.Rows.Count
                Dim dupeStart As Date = Now
                Dim lastKey As String = ""
                Dim dupeEndIndex As Integer
                Dim dupeStartIndex As Integer
                Dim dupeValueColumn As Integer = 0
                Dim dupeLoadCount As Integer
                Dim pos As Long = dupeTable.Rows.Count
                Dim dupeField As String
                ' Picks the grouping key and the comparison mode. Quick dupe uses the whole table
                ' with neighbour comparison. A checked postal code groups by it and compares every
                ' pair. A checked province alone groups by it with neighbour comparison. Otherwise
                ' the whole table is one neighbour group.
                If dupeOption.quickDupe Then
                    exhaustiveEnabled = False
                    dupeField = ""
                ElseIf dupeOption.checkPC Then
                    If "US_DB" = ImpFile.currentCountryMode Then
                        dupeField = "ZIP"
                    Else
                        dupeField = "pc"
                    End If
                    exhaustiveEnabled = True
                ElseIf dupeOption.checkProv Then
                    If "US_DB" = ImpFile.currentCountryMode Then
                        dupeField = "STATE"
                    Else
                        dupeField = "prov"
                    End If
                    exhaustiveEnabled = False
                Else
                    dupeField = ""
                    exhaustiveEnabled = False
                End If
                ' With no key, the whole table becomes one group; dupeStartIndex is still 0 here.
                If String.IsNullOrWhiteSpace(dupeField) Then
                    dupeEndIndex = dupeTable.Rows.Count - 1
                    LoadSubSetToToBeProcessed(dupeTable, pos, dupeStartIndex, dupeEndIndex, dupeOption, NameFieldsExists, shpprogress, lblStatus)
                Else
                    ' Walks the sorted rows and queues each run of equal keys that has at least
                    ' two rows; a key seen once has nothing to match and is skipped. Keys A, A, B,
                    ' C, C, C queue rows 0 to 1 and rows 3 to 5.
                    For Each dupeRow As DataRow In dupeTable.Rows
                        If ImpFile.abortDupeProgressing Then Exit For
                        Dim currentKey = dupeRow(dupeField).ToString()
                        If currentKey = lastKey Then
                            dupeLoadCount += 1
                            dupeEndIndex = dupeValueColumn
                        Else
                            If dupeLoadCount > 1 Then LoadSubSetToToBeProcessed(dupeTable, pos, dupeStartIndex, dupeEndIndex, dupeOption, NameFieldsExists, shpprogress, lblStatus)
                            lastKey = currentKey
                            dupeLoadCount = 1
                            dupeStartIndex = dupeValueColumn
                        End If
                        dupeValueColumn += 1
                    Next
                    ' Queues the last run, which the loop ends without closing.
                    If dupeLoadCount > 1 Then LoadSubSetToToBeProcessed(dupeTable, pos, dupeStartIndex, dupeEndIndex, dupeOption, NameFieldsExists, shpprogress, lblStatus)
                End If
            Catch ex As Exception
                GenericException(ex, "IADD:2002.2", Lt("Failed in main duplicate checking"))
                Return New DupeResults(Err.Description, dupeCount, file2count, nextDupeNumber - 1, dupesDeleted, subtractCount)
            End Try
            ' Makes sure at least one worker runs before the writer loop waits for results.
            DupeCheckManageThreads()
            Dim totalCount As Integer = processedQueue.Count
            Dim totalSets As Integer
            SyncLock processedQueue
                totalSets = processedQueue.Count
            End SyncLock
            Dim maxDupeNumber As Integer
            ' Writer loop: takes finished sets one at a time from processedQueue and writes them
            ' to the table. It leaves only when no set is waiting, no worker is alive and no group
            ' is queued. While groups remain and no worker runs, DupeCheckManageThreads starts
            ' one.
            Do
                Dim dupeRecordSet As DUPE_QUEUE
                SyncLock processedQueue
                    maxDupeNumber = processedQueue.Count
                    If 0 = maxDupeNumber Then
                        ' The waits give the lock up, so that the workers can hand in their sets.
                        If DupeCheckCountThreads() > 0 Then
                            ' No code in this module pulses processedQueue, so each wait lasts the
                            ' full 250 ms before the queue is checked again.
                            Threading.Monitor.Wait(processedQueue, 250)
                            Continue Do
                        End If
                        SyncLock toBeProcessedQueue
                            If toBeProcessedQueue.Count = 0 Then Exit Do
                        End SyncLock
                        DupeCheckManageThreads()
                        Threading.Monitor.Wait(processedQueue, 250)
                        Continue Do
                    End If
                    dupeRecordSet = processedQueue(0)
                    processedQueue.RemoveAt(0)
                End SyncLock
                Dim sqlIds = ""
                Dim iADDKeeper As Integer
                ' Every item in a set carries the number of the set's first item. Flagged IDs are
                ' gathered into an IN list, and the last unflagged record met becomes the keeper.
                Dim currentNumber = dupeRecordSet.items(0).dupeNum
                ' Assigning Nothing to the Integer sets it to 0.
                iADDKeeper = Nothing
                For Each dupeRecord In dupeRecordSet.items
                    If currentNumber = dupeRecord.dupeNum Then
                        If dupeRecord.isDupe Then
                            If sqlIds <> "" Then sqlIds = sqlIds + ","
                            sqlIds = sqlIds + dupeRecord.iAddressId.ToString
                        Else
                            iADDKeeper = dupeRecord.iAddressId
                        End If
                    End If
                Next
                If currentNumber > 0 Then
                    If sqlIds.Length > 0 Then
                        ' Example: set 7 with keeper 10 and flagged records 14 and 22 runs "UPDATE
                        ' addlist SET dupes=7, isDupe=True WHERE iAddressID in (14,22)", then sets
                        ' dupes=7 and isDupe=False for ID 10.
                        ImpFile.DbTemp.Execute("UPDATE addlist SET dupes=" & CStr(currentNumber) & ", isDupe=True WHERE iAddressID in (" & sqlIds & ")")
                    End If
                    ImpFile.DbTemp.Execute("UPDATE addlist SET dupes=" & CStr(currentNumber) & ", isDupe=False WHERE iAddressID=" & iADDKeeper.ToString)
                End If
                If totalSets > 0 Then
                    ' Writing fills 50% to 100%. With 40 sets counted after loading and 10 still
                    ' waiting, the value is 50 + Floor(30 / 40 * 50) = 87%. totalSets is read only
                    ' once, before the loop.
                    Dim progressPercent = 50 + Floor(CDbl(totalSets - maxDupeNumber) / CDbl(totalSets) * 50)
                    If progressPercent > lastProgress Then
                        lastProgress = progressPercent
                        If lblStatus IsNot Nothing Then
                            lblStatus.Text = Lt("Writing Duplicates...") & Space(1) & CStr(lastProgress) & "% " & CStr(totalSets - maxDupeNumber) & "/" & CStr(totalSets) & Le(" [") & DupeCheckCountThreads().ToString & Le("]")
                        End If
                        If shpprogress IsNot Nothing Then
                            MovePBar(CObj(lastProgress))
                            shpprogress.Value = GetFormMainMenu.ProgressBar.Value
                            Application.DoEvents()
                        End If
                    End If
                End If
            Loop
            If shpprogress IsNot Nothing Then shpprogress.Value = 0
            ' deflagged count records that would have been dropped from the subtraction record and will not be dropped from the dupe count due to user deflagging.
            dupes.deFlaggedDupes = 0
            Try
                ' Common records need at least two active files. A row outside the kill files is
                ' marked IsCommon when its dupe number also appears on a kill-file row. With kill
                ' file 3, the statement reads "... where mergefile <> 3 and dupes <> 0 and dupes
                ' in (select dupes from addlist where mergefile = 3 and dupes <> 0)".
                ' subtractCount receives the number of rows marked.
                If ImpFile.mergedFiles.countActive() >= 2 Then
                    ImpFile.DbTemp.Execute("Update addlist set IsCommon=true where " & DupeGetKillFiles("mergefile", "<>", dupeOption) & " and dupes <> 0 and dupes in (select dupes from addlist where " &
                                                  DupeGetKillFiles("mergefile", "=", dupeOption) & " and dupes <> 0)")
                    subtractCount = ImpFile.DbTemp.RecordsAffected
                End If
            Catch ex As Exception
                GenericException(ex, "IADD:2002.3", Lt("Failed setting common records"))
                Return New DupeResults(ex.Message, dupeCount, file2count, nextDupeNumber - 1, dupesDeleted, subtractCount)
            End Try
            ' Failures inside CreateDupeMatrixReport are reported there and do not end the run.
            CreateDupeMatrixReport()
            Try
                Dim countTable As DataTable = ImpFile.DbTemp.GetDataTable("SELECT count(*) as cc from Addlist where [IsDupe] = True ")
                ' file2count here receives the number of rows flagged IsDupe.
                If countTable.Rows.Count > 0 Then file2count = CInt(countTable.Rows(0)(0).ToString)
            Catch ex As Exception
                GenericException(ex, "IADD:2002.4", Lt("Failed counting duplicate records"))
                Return New DupeResults(ex.Message, dupeCount, file2count, nextDupeNumber - 1, dupesDeleted, subtractCount)
            End Try
        Finally
            If cancelled Then
                ' Calls DoUncorrect because precorrection ran during this call.
                DoUncorrect(False, False, True)
            End If
            Setup_RestoreState()
            ' Joins every worker. A worker exits only when toBeProcessedQueue is empty, so this
            ' also waits for any groups still queued.
            DupeCheckCleanThreads()
        End Try
        ImpFile.dupeCheckCompleted = True
        ' dupeCount is the number of rows selected, file2count the flagged count and
        ' nextDupeNumber - 1 the number of dupe numbers handed out.
        Return New DupeResults(String.Empty, dupeCount, file2count, nextDupeNumber - 1, dupesDeleted, subtractCount)
    End Function
#End Region

#Region "Merge Files Thread Safe Subroutines"
    ''' <summary>
    ''' Worker body: repeatedly takes the front group from toBeProcessedQueue and ends when none is
    ''' left. Each group is cleaned and compared in exhaustive or neighbour mode, and matching
    ''' records share a dupe number and are gathered in tempQueue. tempQueue is then split by number
    ''' into sets, which DupePriority resolves before they go to processedQueue. tempQueue lives for
    ''' the whole thread, not for one group.
    ''' </summary>
    Private Sub DupeCheckGroupThreadSafe()
        Dim groupQueue As DUPE_QUEUE
        Dim tempQueue As New DUPE_QUEUE
        Do
            SyncLock toBeProcessedQueue
                If toBeProcessedQueue.Count = 0 Then Exit Do
                groupQueue = toBeProcessedQueue(0)
                toBeProcessedQueue.RemoveAt(0)
            End SyncLock
            If exhaustiveEnabled Then
                ' Exhaustive mode removes the first record and compares it with every record left,
                ' then repeats until one record remains. A group of n records takes n(n - 1) / 2
                ' comparisons, e.g. 45 for 10.
                While groupQueue.items.Count > 1
                    Dim dupeOriginal As DUPE_RECORD = groupQueue.items(0)
                    Dim bFirst As Boolean = True
                    groupQueue.items.RemoveAt(0)
                    dupeOriginal.city = DupeCleanCity(dupeOriginal.city)
                    ' Address cleaning gives the same result when run on its own output, so
                    ' cleaning a record again on a later pass leaves its address unchanged.
                    dupeOriginal.Address1 = DupeCleanAddress(dupeOriginal.Address1)
                    dupeOriginal.Address2 = DupeCleanAddress(dupeOriginal.Address2)
                    ' Dupe Comparison
                    For Each dupeCompare As DUPE_RECORD In groupQueue.items
                        dupeCompare.city = DupeCleanCity(dupeCompare.city)
                        dupeCompare.Address1 = DupeCleanAddress(dupeCompare.Address1)
                        dupeCompare.Address2 = DupeCleanAddress(dupeCompare.Address2)
                        If CompareRecords(dupeOriginal, dupeCompare, ImpFile.dupeOptions) Then
                            ' A match reuses a dupe number that either record already has, the
                            ' original's first. Only when neither has one is a new number taken
                            ' from nextDupeNumber, under the toBeProcessedQueue lock shared by
                            ' every worker. So after A~B and then B~C, records A, B and C all
                            ' carry one number.
                            If dupeOriginal.dupeNum > 0 Then
                                dupeCompare.dupeNum = dupeOriginal.dupeNum
                            ElseIf dupeCompare.dupeNum > 0 Then
                                dupeOriginal.dupeNum = dupeCompare.dupeNum
                            Else
                                ' locking this code will ensure no duplicate numbers are assigned
                                SyncLock toBeProcessedQueue
                                    dupeCompare.dupeNum = nextDupeNumber
                                    dupeOriginal.dupeNum = nextDupeNumber
                                    nextDupeNumber += 1
                                End SyncLock
                            End If
                            ' bFirst adds the original at most once per pass, and the FindIndex
                            ' checks on iAddressId keep any record from entering tempQueue twice
                            ' across passes.
                            If bFirst Then
                                bFirst = False
                                If tempQueue.items.FindIndex(Function(x) x.iAddressId = dupeOriginal.iAddressId) = -1 Then
                                    tempQueue.items.Add(dupeOriginal)
                                End If
                            End If
                            If tempQueue.items.FindIndex(Function(x) x.iAddressId = dupeCompare.iAddressId) = -1 Then
                                tempQueue.items.Add(dupeCompare)
                            End If
                        End If
                    Next
                End While
                ' handle sole seed dupe member edge case where the seed dupe is the only member of its dupe group found
                If groupQueue.items.Count > 0 Then
                    Dim remainingDupe = groupQueue.items(0)
                    If remainingDupe.dupeNum > 0 AndAlso
                                    tempQueue.items.FindIndex(Function(x) x.iAddressId = remainingDupe.iAddressId) = -1 Then
                        tempQueue.items.Add(remainingDupe)
                    End If
                End If
            ElseIf groupQueue.items.Count > 0 Then
                ' Neighbour mode compares each record only with the one before it in sort order.
                ' So A~B and B~C join one group even when A and C would not match. A group left
                ' empty (an abort or the rural filter while loading) has nothing to compare.
                Dim dupeOriginal As DUPE_RECORD = groupQueue.items(0)
                dupeOriginal.city = DupeCleanCity(dupeOriginal.city)
                dupeOriginal.Address1 = DupeCleanAddress(dupeOriginal.Address1)
                dupeOriginal.Address2 = DupeCleanAddress(dupeOriginal.Address2)
                For i = 1 To groupQueue.items.Count - 1
                    Dim dupeCompare As DUPE_RECORD = groupQueue.items(i)
                    dupeCompare.city = DupeCleanCity(dupeCompare.city)
                    dupeCompare.Address1 = DupeCleanAddress(dupeCompare.Address1)
                    dupeCompare.Address2 = DupeCleanAddress(dupeCompare.Address2)

                    ' Dupe Comparison
                    If CompareRecords(dupeOriginal, dupeCompare, ImpFile.dupeOptions) Then
                        If dupeOriginal.dupeNum > 0 Then
                            dupeCompare.dupeNum = dupeOriginal.dupeNum
                        ElseIf dupeCompare.dupeNum > 0 Then
                            dupeOriginal.dupeNum = dupeCompare.dupeNum
                        Else
                            ' locking this code will ensure no duplicate numbers are assigned
                            SyncLock toBeProcessedQueue
                                dupeCompare.dupeNum = nextDupeNumber
                                dupeOriginal.dupeNum = nextDupeNumber
                                nextDupeNumber += 1
                            End SyncLock
                        End If
                        If tempQueue.items.FindIndex(Function(x) x.iAddressId = dupeOriginal.iAddressId) = -1 Then
                            tempQueue.items.Add(dupeOriginal)
                        End If
                        If tempQueue.items.FindIndex(Function(x) x.iAddressId = dupeCompare.iAddressId) = -1 Then
                            tempQueue.items.Add(dupeCompare)
                        End If
                    End If
                    ' The current record becomes the next anchor. If CompareRecords swapped the
                    ' two variables, dupeCompare holds the earlier record, so a record that
                    ' carries a suite stays the anchor.
                    dupeOriginal = dupeCompare
                Next
                If dupeOriginal.dupeNum > 0 Then
                    tempQueue.items.Add(dupeOriginal)
                End If
            End If
            ' Splits tempQueue into dupe sets. All items that share the first item's number are
            ' moved into a new set, scanning from the end so that removals do not shift unread
            ' indices; the set therefore holds them in reverse order. The loop stops when at most
            ' one item remains, and that item stays in tempQueue for the next group.
            While tempQueue.items.Count > 1
                Dim lastDupeNum = tempQueue.items(0).dupeNum
                ' Check for same Dupe ID
                Dim dupeSet As New DUPE_QUEUE
                For d As Integer = tempQueue.items.Count - 1 To 0 Step -1
                    If tempQueue.items(d).dupeNum = lastDupeNum Then
                        dupeSet.items.Add(tempQueue.items(d))
                        tempQueue.items.RemoveAt(d)
                    End If
                Next
                ' DupePriority sets the flags on the shared record objects before the set is
                ' handed over, so the writer only reads them.
                DupePriority(ImpFile.dupeOptions, dupeSet)
                SyncLock processedQueue
                    processedQueue.Add(dupeSet)
                End SyncLock
            End While
        Loop
    End Sub
    ''' <summary>
    ''' Spawns a thread if required.
    ''' </summary>
    Private Sub DupeCheckManageThreads()
        ' Slot 0 is refilled first, so at least one worker runs whenever this routine is called.
        If IsNothing(dupeCheckThreads(0)) OrElse Not dupeCheckThreads(0).IsAlive Then
            dupeCheckThreads(0) = New Threading.Thread(Sub() DupeCheckGroupThreadSafe()) With {.IsBackground = True}
            dupeCheckThreads(0).Start()
        End If
        SyncLock toBeProcessedQueue
            ' Extra workers are added only while at least dupeCheckMaxThreads \ 2 = 5 groups are
            ' waiting, one per call, in the first empty or finished slot. With 3 groups waiting,
            ' only slot 0 runs. Return inside SyncLock releases the lock.
            If dupeCheckMaxThreads \ 2 > toBeProcessedQueue.Count Then Return
        End SyncLock
        For i = 0 To dupeCheckMaxThreads - 1
            If IsNothing(dupeCheckThreads(i)) OrElse Not dupeCheckThreads(i).IsAlive Then
                dupeCheckThreads(i) = New Threading.Thread(Sub() DupeCheckGroupThreadSafe()) With {.IsBackground = True}
                dupeCheckThreads(i).Start()
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Waits for each running worker to finish and then clears every slot, so the next run starts
    ''' with no thread references.
    ''' </summary>
    Private Sub DupeCheckCleanThreads()
        For i = 0 To dupeCheckMaxThreads - 1
            If Not IsNothing(dupeCheckThreads(i)) AndAlso dupeCheckThreads(i).IsAlive Then
                dupeCheckThreads(i).Join()
            End If
            dupeCheckThreads(i) = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Counts the slots holding a live thread. The count feeds the status text and tells the writer
    ''' loop whether to keep waiting.
    ''' </summary>
    Private Function DupeCheckCountThreads() As Integer
        Dim count = 0
        For i = 0 To dupeCheckMaxThreads - 1
            If Not IsNothing(dupeCheckThreads(i)) AndAlso dupeCheckThreads(i).IsAlive Then
                count += 1
            End If
        Next
        Return count
    End Function
#End Region

#Region "Dupe Priorities Ordering"
    ''' <summary>
    ''' Applies the configured priority rules in order to one dupe set until a rule leaves exactly
    ''' one unflagged record. Before each rule, IsSeedRecord flags every non-seed member when seed
    ''' records are present, and the loop stops when exactly one seed is left. A rule returning
    ''' False passes the survivors to the next rule, and an unrecognised entry runs
    ''' PriorityLastChance, which settles the set. If the list runs out first, the set keeps
    ''' whatever records are still unflagged.
    ''' </summary>
    Private Sub DupePriority(dupeOptions As DupeOptions, ByRef recordQueue As DUPE_QUEUE)
        ' Priority rule sets
        For priorityLevel = 0 To dupeOptions.priorities.priorityOrderArray.Count - 1
            ' Have duplicate resolution been found by a previous pass? If so leave
            If IsSeedRecord(recordQueue) Then Exit For
            Select Case dupeOptions.priorities.priorityOrderArray(priorityLevel).ToString()
                Case DUPE_OPTIONS_FILE_ORDER.ToString()
                    If PriorityFileMerge(recordQueue, dupeOptions) Then Return
                Case DUPE_OPTIONS_BY_LENGTH.ToString()
                    If PriorityLength(recordQueue, dupeOptions) Then Return
                Case DUPE_OPTIONS_LANGUAGE_CHOSEN.ToString()
                    ' The language rule is skipped when frenchEnglish is "NONE".
                    If dupeOptions.priorities.frenchEnglish <> "NONE" AndAlso PriorityLanguage(recordQueue, dupeOptions) Then Return
                Case DUPE_OPTIONS_CORRECT_OR_VALID.ToString()
                    If PriorityCorrectValid(recordQueue, dupeOptions) Then Return
                Case DUPE_OPTIONS_SEQUENTIAL.ToString()
                    If PrioritySequential(recordQueue, dupeOptions) Then Return
                Case Else
                    PriorityLastChance(recordQueue)
                    Return
            End Select
        Next
    End Sub
#End Region
End Module
