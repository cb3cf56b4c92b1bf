' Sorts a job's bundles into three publication price levels: local rural, regional and national.
' It stores each bundle's level in a one-character PubLevel column of the work database's bundle
' table and adds up piece counts in ImpFile. PricePubNDG first loads the regional FSA prefixes
' into the module-level RegionalFSATable. It then works out the deposit postal code or province
' from the office-of-deposit options and walks the bundles. If local rural and regional pieces
' make up less than half of the records, every count is folded into national and all bundles are
' reset to 'N'. Option Compare Text makes the = and <> string tests in this module
' case-insensitive.
Option Compare Text

Module modPricePubPDG
    ''' <summary>
    ''' The single letters written to PubLevel, both by row assignment and by the UPDATE statements
    ''' that reset every bundle to 'N'.
    ''' </summary>
    Public Const LOCAL_RURAL As String = "L"
    Public Const REGIONAL As String = "R"
    Public Const NATIONAL As String = "N"
    ''' <summary>
    ''' Rebuilt on each PricePubNDG call, with one entry per table row. Each entry is a prefix that
    ''' is compared against the start of a bundle's postal code, using the entry's own length.
    ''' </summary>
    Private RegionalFSATable() As String

    ''' <summary>
    ''' Returns an empty string on success or when every record is uncoded, and otherwise returns an
    ''' error message. With doCountOnly set, the three ImpFile counts are still computed, but no
    ''' PubLevel values or sort options are changed and no message boxes appear.
    ''' </summary>
    Public Function PricePubNDG(ByRef doCountOnly As Boolean) As String
        Dim idx As Integer
        ' Holds the time of the last progress redraw as an OA date, so the caption is redrawn only
        ' when the time of day differs from that value.
        Dim diff As Single
        Dim rowCount As Long

        ' Sum of local rural and regional pieces, used for the 50 percent test.
        Dim regionalNdgCount As Integer
        Dim mailingPC As String
        Dim provString As String
        Dim totalCount As Short
        Dim sortPc As String
        ' True means the bundle already counted as local rural or regional, so it must not also be
        ' added to the national count.
        Dim bNational As Boolean
        ' Set when any local rural or regional piece was found, even if the job then fails the 50
        ' percent test. It decides whether the minimum-volume step runs at the end.
        Dim bFoundOneLocal As Boolean = False

        ' Counters are reset so repeated calls do not add onto an earlier run.
        ImpFile.localRuralCount = 0
        ImpFile.regionalCount = 0
        ImpFile.nationalCount = 0
        ' Look up the Canada Post regional FSA table
        'FSA - Forward Sortation Area 


        If ImpFile.allUncoded Then
            ' Returns before any database is opened, leaving all three counts at zero.
            Return String.Empty
        End If

        Try

            ' The price database is chosen by mailing date and opened read-only.
            Using lcpdb As New iAddress.DBOLE(GetLCPDBFullName(ImpFile.mailingDate), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "YOUR_DB_PASSWORD")
                ' A missing or empty FSA table is reported as a non-empty message instead of an
                ' exception.
                If Not lcpdb.DoesTableExist("PubRegionalFSA") Then
                    Return Lt("Contact support. Your DFP data is corrupt")
                End If


                Using da As New OleDb.OleDbDataAdapter("SELECT * FROM PubRegionalFSA", lcpdb.connection)
                    Using dt As New DataTable
                        da.Fill(dt)
                        rowCount = dt.Rows.Count
                        If rowCount = 0 Then
                            Return Lt("Contact support. Your DFP data is corrupt")
                        End If

                        ' Sized to exactly rowCount entries, so 120 rows give indices 0 through
                        ' 119, and each entry is overwritten in the loop.
                        ReDim Preserve RegionalFSATable(rowCount - 1)
                        For x As Integer = 0 To rowCount - 1
                            RegionalFSATable(x) = FVS(dt.Rows(x), "fsa")
                        Next
                    End Using
                End Using
            End Using

            Using dbw As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' The column is added when missing, so both the row assignments and the UPDATE
                ' statements below have a target.
                If Not dbw.DoesFieldExist("bundle", "PubLevel") Then
                    dbw.AddDatabaseField("bundle", "PubLevel", 1, "N")
                End If
                'Add PubLevel field to bundle table
                mailingPC = ""
                provString = ""

                ' First tries the leftmost seven characters as a postal code, and a
                ' seven-character code loses its middle space. For example, "K1A 0B1 Ottawa" gives
                ' "K1A 0B1", then "K1A" plus "0B1", which is "K1A0B1".
                If IsPC(Trim(Left(ImpFile.CASortOptions.officeOfDepositPC, 7))) Then
                    mailingPC = Trim(Left(ImpFile.CASortOptions.officeOfDepositPC, 7))
                    If Len(mailingPC) = 7 Then
                        mailingPC = Left(mailingPC, 3) + Mid(mailingPC, 5)
                    End If
                    provString = GetProvFromPc(mailingPC)
                ElseIf IsPC(Trim(Right(Trim(ImpFile.CASortOptions.officeOfDepositPC), 7))) Then
                    mailingPC = Trim(Right(Trim(ImpFile.CASortOptions.officeOfDepositPC), 7))
                    If Len(mailingPC) = 7 Then
                        mailingPC = Left(mailingPC, 3) + Mid(mailingPC, 5)
                    End If
                    provString = GetProvFromPc(mailingPC)
                ElseIf IsProvince(Trim(SearchStringProvSymbol(ImpFile.CASortOptions.officeOfDeposit))) Then
                    provString = Trim(SearchStringProvSymbol(ImpFile.CASortOptions.officeOfDeposit))
                    ' Only a province was found. mailingPC begins with a digit, so a bundle postal
                    ' code beginning with a letter cannot pass the local rural test, and only the
                    ' regional test remains.
                    mailingPC = "9z9z9z9"
                Else
                    ' With no usable deposit location, every piece is national and the count comes
                    ' from the bundle table's total.
                    ImpFile.regionalCount = 0
                    ImpFile.localRuralCount = 0
                    If Not doCountOnly Then
                        dbw.Execute("update bundle set PubLevel='N'")
                    End If
                    Using cmdNationalOnly As New OleDb.OleDbCommand("select SUM(COUNT) as total from bundle", dbw.connection)
                        Using reader As OleDb.OleDbDataReader = cmdNationalOnly.ExecuteReader

                            ' When the query returns no row, the total from the sort results is
                            ' used instead.
                            If reader.Read Then
                                ImpFile.nationalCount = FVI(reader, Le("total"))
                            Else
                                ImpFile.nationalCount = ImpFile.CASortResults.getTotalSortedCount
                            End If
                        End Using
                    End Using

                End If

                ' nationalCount is still zero here unless the branch above set it, so the
                ' per-bundle pass runs when a deposit code or province was found, or when the
                ' bundle total was zero.
                If ImpFile.nationalCount = 0 Then

                    'Afficher la progress bar à la place de lblAutoview
                    GetFormMainMenu.ProgressBar.Visible = True

                    ' AddWithKey loads the primary key so the command builder can produce the
                    ' UPDATE used below. The bracket quotes protect column names such as COUNT.
                    Using da As New OleDb.OleDbDataAdapter("select * from bundle order by contain, bundle", dbw.connection)
                        da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                        Using dt As New DataTable
                            Using bldr As New OleDb.OleDbCommandBuilder(da)
                                bldr.QuotePrefix = "["
                                bldr.QuoteSuffix = "]"

                                da.Fill(dt)
                                Dim pbar As Int16

                                For Each Rw As DataRow In dt.Rows
                                    totalCount = 0
                                    bNational = False
                                    ' Progress is the share of rows already handled. For example,
                                    ' 250 of 1000 rows gives 25 percent.
                                    If Date.FromOADate(diff) <> TimeOfDay Then
                                        diff = TimeOfDay.ToOADate
                                        pbar = CShort((idx / dt.Rows.Count) * 100)
                                        GetFormMainMenu().lblautoview.Visible = True
                                        MovePBarCaption(pbar, Lt("Checking NDG price levels: ") & pbar & "%")

                                    End If

                                    totalCount = FVShort(Rw, "COUNT")
                                    ' RES bundles skip the FSA test and fall through to national.
                                    If UCase(FVS(Rw, "buntype")) <> "RES" Then ' only process if PC is a BPM
                                        sortPc = FVS(Rw, "PC")
                                        If Not String.IsNullOrWhiteSpace(FVS(Rw, "pc")) Then
                                            ' Only a matching FSA entry that also classifies the
                                            ' bundle ends the search. A match that is neither
                                            ' local rural nor regional keeps scanning later
                                            ' entries.
                                            For j As Integer = 0 To rowCount - 1 'loop thru regional fsa array
                                                If Left(FVS(Rw, "pc"), Len(RegionalFSATable(j))) = RegionalFSATable(j) Then
                                                    ' Local rural when the deposit code starts with the
                                                    ' bundle's code. For example, bundle "K1A" with
                                                    ' deposit "K1A0B1" matches.
                                                    If Left(mailingPC, Len(sortPc)) = sortPc Then
                                                        If Not doCountOnly Then
                                                            Rw("PubLevel") = LOCAL_RURAL
                                                        End If
                                                        bNational = True
                                                        regionalNdgCount += totalCount
                                                        ImpFile.localRuralCount += totalCount
                                                        Exit For
                                                    ElseIf IsAdjacentProvince2(provString, sortPc) Then
                                                        If Not doCountOnly Then
                                                            Rw("PubLevel") = REGIONAL
                                                        End If
                                                        bNational = True  'Regional was considered national.
                                                        regionalNdgCount += totalCount
                                                        ImpFile.regionalCount += totalCount
                                                        Exit For
                                                    End If
                                                End If
                                            Next j
                                        End If
                                    End If
                                    ' Any bundle left unclassified becomes national, including RES
                                    ' bundles and bundles with a blank postal code.
                                    If Not bNational Then
                                        If Not doCountOnly Then
                                            Rw("PubLevel") = NATIONAL
                                        End If

                                        ImpFile.nationalCount += totalCount
                                    End If

                                    ' idx is used only for the progress percentage.
                                    idx += 1

                                Next
                                'Update the PubLevel table

                                da.UpdateCommand = bldr.GetUpdateCommand

                                ' Writes the changed PubLevel values back. With doCountOnly no row
                                ' was changed, so nothing is written.
                                da.Update(dt)
                            End Using
                        End Using
                    End Using

                    'Cacher la progress bar au lieu de lblAutoview

                    GetFormMainMenu.ProgressBar.Visible = False

                    ' The denominator is the record count, not the sum of bundle counts. For
                    ' example, 600 local rural and regional pieces out of 1000 records gives 60
                    ' percent, which qualifies.
                    Dim percent As Double = (regionalNdgCount / ImpFile.recordcount) * 100
                    If regionalNdgCount > 0 Then
                        bFoundOneLocal = True
                    End If
                    ' The threshold is inclusive, so exactly 50 percent qualifies.
                    If percent >= 50 Then
                        ' The message appears only in interactive runs that are not count-only.
                        If Not doCountOnly And Not typeAutomate.Automation_ON Then
                            MsgBox(Lt("This job contains ") + oneDecimal(percent) + Lt("% Local Rural and Regional pieces") & Environment.NewLine & Lt("The job qualifies for Local Rural/Regional pricing"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Pricing"))
                        End If

                    Else
                        If Not doCountOnly And Not typeAutomate.Automation_ON Then
                            MsgBox(Lt("This job contains ") + oneDecimal(percent) + Lt("% Local Rural and Regional pieces") & Environment.NewLine & Lt("The job does NOT qualify for Local Rural/Regional pricing"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Lt("Pricing"))
                        End If
                        ' Local rural and regional pieces move into national, so the total is
                        ' unchanged. For example, 300, 100 and 600 become 0, 0 and 1000.
                        ImpFile.nationalCount += ImpFile.regionalCount + ImpFile.localRuralCount
                        ImpFile.regionalCount = 0
                        ImpFile.localRuralCount = 0
                        If Not doCountOnly Then
                            ' Overwrites the levels just saved, so every bundle ends up at 'N'.
                            dbw.Execute("update BUNDLE set PubLevel='N'")
                        End If
                    End If
                End If
            End Using '(dbw)

            ' Runs only for a real pricing run where no local rural or regional piece was found at
            ' all.
            If Not doCountOnly Then
                If Not bFoundOneLocal Then

                    ' Change the minimum volume per deposit.
                    ImpFile.CASortOptions.minVolumePerDeposit = 50

                    ' Make sure there is a minimum volume per deposit.
                    If ImpFile.recordcount < ImpFile.CASortOptions.minVolumePerDeposit Then
                        ' In automation no prompt is shown, and phantomMail keeps its previous
                        ' value.
                        If Not typeAutomate.Automation_ON Then

                            ' Ask the user if they want a phantom mailing.
                            If MsgBox(Lt("This mailing has less than") + Space(1) + CStr(ImpFile.CASortOptions.minVolumePerDeposit) + Space(1) + Lt("pieces, do you wish to do a phantom mailing?"), MsgBoxStyle.YesNo, Lt("Sort")) = MsgBoxResult.Yes Then
                                ImpFile.CASortOptions.phantomMail = True
                            Else
                                ImpFile.CASortOptions.phantomMail = False
                            End If
                        End If

                    End If
                End If
            End If

            Return String.Empty
        Catch ex As Exception
            ' Any failure is reported under this code and its message is returned. Counts updated
            ' before the failure stay as they were.
            GenericException(ex, "IADD:2081")
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Maps the first letter of pc1 to a set of accepted first letters for pc2. The table is
    ''' symmetric, and each letter accepts itself. Unlisted letters or empty strings give False.
    ''' </summary>
    Public Function IsAdjacentProvince(ByRef pc1 As String, ByRef pc2 As String) As Boolean
        IsAdjacentProvince = False
        ' AB, BC, MB, NB, NL, NS, NT, NU, ON, PE, QC, SK, YT
        Select Case UCase(Left(pc1, 1))
            Case "A"
                Select Case UCase(Left(pc2, 1))
                    Case "G", "H", "J", "A"
                        Return True
                End Select
            Case "B"
                Select Case UCase(Left(pc2, 1))
                    Case "B", "E"
                        Return True
                End Select
            Case "C"
                If UCase(Left(pc2, 1)) = "C" Then Return True
            Case "E"
                Select Case UCase(Left(pc2, 1))
                    Case "G", "H", "J", "B", "E"
                        Return True
                End Select
            Case "G", "H", "J"
                Select Case UCase(Left(pc2, 1))
                    Case "K", "L", "M", "N", "P", "A", "E", "G", "H", "J"
                        Return True
                End Select
            Case "K", "L", "M", "N", "P"
                Select Case UCase(Left(pc2, 1))
                    Case "G", "H", "J", "R", "K", "L", "M", "N", "P"
                        Return True
                End Select
            Case "R"
                Select Case UCase(Left(pc2, 1))
                    Case "K", "L", "M", "N", "P", "S", "X", "R"
                        Return True

                End Select
            Case "S"
                Select Case UCase(Left(pc2, 1))
                    Case "T", "R", "X", "S"
                        Return True
                End Select
            Case "T"
                Select Case UCase(Left(pc2, 1))
                    Case "V", "S", "X", "T"
                        Return True
                End Select
            Case "V"
                Select Case UCase(Left(pc2, 1))
                    Case "T", "X", "Y", "V"
                        Return True
                End Select
            Case "X"
                Select Case UCase(Left(pc2, 1))
                    Case "Y", "V", "T", "S", "R", "X"
                        Return True
                End Select
            Case "Y"
                Select Case UCase(Left(pc2, 1))
                    Case "V", "X", "Y"
                        Return True
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Same relation as IsAdjacentProvince, but keyed by a two-letter province code such as ON,
    ''' which matches letters K, L, M, N and P. PQ is treated as QC, and an unknown or empty code
    ''' gives False.
    ''' </summary>
    Public Function IsAdjacentProvince2(ByRef prov As String, ByRef pc2 As String) As Boolean
        IsAdjacentProvince2 = False
        ' AB, BC, MB, NB, NL, NS, NT, NU, ON, PE, QC, SK, YT
        Select Case UCase(Left(prov, 2))
            Case "NL"
                Select Case UCase(Left(pc2, 1))
                    Case "G", "H", "J", "A"
                        Return True
                End Select
            Case "NS"
                Select Case UCase(Left(pc2, 1))
                    Case "B", "E"
                        Return True
                End Select
            Case "PE"
                If UCase(Left(pc2, 1)) = "C" Then Return True
            Case "NB"
                Select Case UCase(Left(pc2, 1))
                    Case "G", "H", "J", "B", "E"
                        Return True
                End Select
            Case "QC", "PQ"
                Select Case UCase(Left(pc2, 1))
                    Case "K", "L", "M", "N", "P", "A", "E", "G", "H", "J"
                        Return True
                End Select
            Case "ON"
                Select Case UCase(Left(pc2, 1))
                    Case "G", "H", "J", "R", "K", "L", "M", "N", "P"
                        Return True
                End Select

            Case "MB"
                Select Case UCase(Left(pc2, 1))
                    Case "K", "L", "M", "N", "P", "S", "X", "R"
                        Return True

                End Select
            Case "SK"
                Select Case UCase(Left(pc2, 1))
                    Case "T", "R", "X", "S"
                        Return True
                End Select
            Case "AB"
                Select Case UCase(Left(pc2, 1))
                    Case "V", "S", "X", "T"
                        Return True
                End Select
            Case "BC"
                Select Case UCase(Left(pc2, 1))
                    Case "T", "X", "Y", "V"
                        Return True
                End Select
            Case "NT", "NU"
                Select Case UCase(Left(pc2, 1))
                    Case "Y", "V", "T", "S", "R", "X"
                        Return True
                End Select
            Case "YT"
                Select Case UCase(Left(pc2, 1))
                    Case "V", "X", "Y"
                        Return True
                End Select
        End Select
    End Function


End Module
