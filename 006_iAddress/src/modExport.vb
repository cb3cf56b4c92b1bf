' Exports the working address list to Access, dBase, Excel, delimited, fixed-length or SQL-script
' outputs, and builds an XML job description. The source is the addlist table, plus the
' purgedNixies, purgedCMA and purgedCDL tables when they are present. ExtendedExport is the entry
' point. It asks GetWhereClauseCA and GetOrderByClauseCA for filter and sort text and wraps them
' in one SELECT. It then hands that query to ExportDelimited or the fixed-length form, or turns it
' into a SELECT ... INTO against an external file. Everything reads shared ImpFile state
' (connections, job flags, table), so ImpFile must be open first, and Option Compare Text makes
' the export-type and character-set string tests case-insensitive.
Option Compare Text

Imports iAddress.modXML

Module modExport
    ''' <summary>
    ''' Builds the XML sent with a job: temp database name, record source, job and customer names
    ''' passed through FilterXMLCharacters, mailing date as yyyy-MM-dd, the field list from
    ''' modXML.GetFieldsXML, and processing flags. Boolean flags are concatenated as True or False
    ''' text, and the CA_HAS_DNM element takes its value from hasCMA.
    ''' </summary>
    Public Function CreateExportXmlCA() As String

        Return "<MAIN>" & Environment.NewLine & _
            "<DATABASE>" & ImpFile.DbTemp.Name & "</DATABASE>" & Environment.NewLine & _
            "<TABLE>" & ImpFile.Rstemp.Source.ToString & "</TABLE>" & Environment.NewLine & _
            "<JOBNAME>" & modStandardUtils.FilterXMLCharacters(ImpFile.JOBNAME) & "</JOBNAME>" & Environment.NewLine & _
            "<CUSTOMERNAME>" & modStandardUtils.FilterXMLCharacters(ImpFile.company.CustomerName) & "</CUSTOMERNAME>" & Environment.NewLine & _
            "<JOBDATE>" & ImpFile.mailingDate.ToString("yyyy-MM-dd") & "</JOBDATE>" & Environment.NewLine & _
            modXML.GetFieldsXML(ImpFile.Rstemp) & _
            "<FILETYPE>MDB</FILETYPE>" & Environment.NewLine & _
            "<CA_HAS_CORRECTION>" & ImpFile.hasCorrection & "</CA_HAS_CORRECTION><CA_HAS_SORT>" & ImpFile.hasSort & "</CA_HAS_SORT><CA_HAS_NCOA>" & ImpFile.hasNCOA & "</CA_HAS_NCOA><CA_HAS_DNM>" & ImpFile.hasCMA & "</CA_HAS_DNM><CA_HAS_CDL>" & ImpFile.hasCDL & "</CA_HAS_CDL><CA_SORT_TYPE>" & ImpFile.CASortOptions.sortType & "</CA_SORT_TYPE><QR_CODE>" & ImpFile.QRCampaignID & "</QR_CODE>" & _
            "</MAIN>"

    End Function

    ''' <summary>
    ''' Runs one export described by ExportOptions and returns at once when no fields are selected.
    ''' It builds the field lists, the WHERE and ORDER BY text and a target table name for the
    ''' format, then picks the connection to read from and assembles the query. It writes through
    ''' one of three paths: fixed-length form, delimited writer, or SELECT ... INTO. Errors are
    ''' caught and shown to the user rather than propagated, and the success message appears only
    ''' when Success ends True.
    ''' </summary>
    Public Sub ExtendedExport(ByRef ExportOptions As ExtendedExportOptions)
        Dim Success As Boolean = False
        Dim FieldName As String = ""
        Dim txtSQLFields As String = ""
        Dim txtFieldNames As String = ""
        Dim p As Integer
        Dim txtOrderBySelect As String
        Dim txtWhereClause As String
        Dim ExportFileNameNoPath As String
        Dim ExportFileNameNoExt As String
        Dim ExportFilePath As String
        Dim SQL As String
        ' dbe is the connection the export reads from; it is either the shared ImpFile.dbADO or a
        ' separately opened OEM copy, and only the copy is closed in Finally.
        Dim dbe As DBADO = Nothing
        Dim TableName As String = ""
        Dim txtAuditTableNamewithDatabase As String = ""

        Try
            With ExportOptions
                If .selectedFields.Count = 0 Then
                    Exit Sub
                End If

                'Sets the number of leading zeros needed
                Dim i As Integer = DBADO.RecordCount(ImpFile.Rstemp, ImpFile.DbTemp).ToString.Trim.Length

                'Sets the fields that are to get leading zeros added to it
                For p = 0 To .selectedFields.Count - 1
                    FieldName = .selectedFields(p)
                    ' With listorderLeadingZeros set, LISTORDER, BUNDLENUM and TRAY_NUM are padded
                    ' to the digit width of the total record count and exposed under the name plus
                    ' an underscore. Example: with 12345 records i is 5, so a LISTORDER of 42
                    ' becomes right('000000000000' & 42, 5) = 00042 in column [LISTORDER_].
                    If .listorderLeadingZeros = True And (UCase(FieldName) = "LISTORDER" Or UCase(FieldName) = "BUNDLENUM" Or UCase(FieldName) = "TRAY_NUM") Then
                        txtFieldNames = txtFieldNames & ", [" & FieldName & "_]"
                        txtSQLFields = txtSQLFields & ",right('000000000000' & [" & FieldName & "]," & i & ") as [" & FieldName & "_]"
                    Else
                        ' Other fields pass through unchanged. txtFieldNames feeds the outer
                        ' SELECT and txtSQLFields the inner one, so both lists keep the same order
                        ' and aliases.
                        txtFieldNames = txtFieldNames & ", [" & FieldName & "]"
                        txtSQLFields = txtSQLFields & ", [" & FieldName & "]"
                    End If

                    'append comma delimited field names and values together
                Next
                ' Each field was added with a leading separator, so a single field ADD ends up as
                ' [ADD] after starting at the third character.
                txtFieldNames = Mid(txtFieldNames, 3) 'deletes comma space from left
                txtSQLFields = Mid(txtSQLFields, 3) 'deletes comma space from left

                ' The inner query always carries IADDRESSID, even when it is not exported, because
                ' most ORDER BY choices sort on it. The outer SELECT lists only txtFieldNames, so
                ' the added column never reaches the output. The test is a case-insensitive
                ' substring match over the whole list.
                If InStr(1, UCase(txtSQLFields), "IADDRESSID", CompareMethod.Text) < 1 Then
                    txtSQLFields = "IADDRESSID" & ", " & txtSQLFields
                End If

                ' Both helpers return plain SQL fragments; either may be empty, which leaves the
                ' query unfiltered or unsorted.
                txtWhereClause = GetWhereClauseCA(ExportOptions)
                txtOrderBySelect = GetOrderByClauseCA(ExportOptions)
                ' Splitting the target path lets the dBase, fixed-length and delimited branches
                ' name sibling outputs, such as the audit file, in the same folder.
                ExportFileNameNoPath = StripPathName(.fileName)
                ExportFileNameNoExt = StripExtension(ExportFileNameNoPath)
                ExportFilePath = StripFileName(.fileName)

                ' When appending to an existing Access table the file must survive; every other
                ' export starts without the old file.
                If Not .accessAppendTable Then
                    If System.IO.File.Exists(.fileName) Then Kill(.fileName) 'delete existing file
                End If

                ' Only the table-based formats set TableName and txtAuditTableNamewithDatabase
                ' here; the delimited and fixed-length paths never run a SELECT ... INTO, so they
                ' leave both empty.
                Select Case .exportType
                    Case "MS Access ACCDB"
                        If .accessAppendTable Then
                            'appending to existing database
                            TableName = "[" & .fileName & "]." & .accessAppendTablename
                        Else
                            'creating new file
                            DBADO.CreateDatabase(.fileName, My.Resources.EmptyACCDB, False)
                            ' A new ACCDB is created from the embedded empty template and receives
                            ' the data in a table named addlist, addressed by its full file name.
                            TableName = "[" & .fileName & "].addlist"
                        End If
                        txtAuditTableNamewithDatabase = "[;database=" & .fileName & "].audit"
                    Case "Access 2000"
                        If .accessAppendTable Then
                            'use existing file properties
                            DBADO.OpenDatabase(.fileName, DBADO.DatabaseTypeEnum.Access2000, False, "").Close()
                            TableName = "[;database=" & .fileName & "]." & .accessAppendTablename
                        Else
                            'creating new file
                            DBADO.CreateDatabase(.fileName, My.Resources.EmptyMDB, False)
                            ' For a new MDB the database path is rebuilt from folder and base name
                            ' without the extension, unlike the ACCDB branch, which uses the full
                            ' file name; the audit target on the next lines follows the same
                            ' pattern.
                            TableName = "[;database=" & ExportFilePath & "\" & ExportFileNameNoExt & "].addlist"
                        End If
                        txtAuditTableNamewithDatabase = "[;database=" & StripFileName(.fileName) & "\" & StripExtension(StripPathName(.fileName)) & "].audit"
                    Case "Comma Delimited", "Tab Delimited", "Specify Delimiter"
                        'Do nothing this shouldn't do anything
                    Case "DBase III"
                        If System.IO.File.Exists(.fileName) Then Kill(.fileName)
                        ' dBase keeps each table in its own file, so the folder is the database
                        ' and the base name is the table. For example out\job.dbf gives tables job
                        ' and jobAudit in the folder out.
                        TableName = "[dBASE III;database=" & ExportFilePath & "]" & ".[" & ExportFileNameNoExt & "]"
                        txtAuditTableNamewithDatabase = "[dBASE III;database=" & ExportFilePath & "]" & ".[" & ExportFileNameNoExt & "Audit" & "]"
                    Case "DBase IV"
                        If System.IO.File.Exists(.fileName) Then Kill(.fileName)
                        TableName = "[dBASE IV;database=" & ExportFilePath & "]" & ".[" & ExportFileNameNoExt & "]"
                        txtAuditTableNamewithDatabase = "[dBASE IV;database=" & ExportFilePath & "]" & ".[" & ExportFileNameNoExt & "Audit" & "]"
                    Case "DBase V"
                        If System.IO.File.Exists(.fileName) Then Kill(.fileName)
                        TableName = "[dBASE 5.0;database=" & ExportFilePath & "]" & ".[" & ExportFileNameNoExt & "]"
                        txtAuditTableNamewithDatabase = "[dBASE 5.0;database=" & ExportFilePath & "]" & ".[" & ExportFileNameNoExt & "Audit" & "]"

                    Case "Excel 97"
                        ' Excel targets become worksheets named addlist and audit inside the
                        ' workbook, reached through an IN clause with the Excel 8.0, 12.0 or 12.0
                        ' xml connect string.
                        TableName = "[addlist] IN """ & .fileName & """ ""Excel 8.0;"""
                        txtAuditTableNamewithDatabase = "[audit] IN """ & .fileName & """ ""Excel 8.0;"""
                    Case "Excel 2007", "Excel 2007 (XLSB)"
                        TableName = "[addlist] IN """ & .fileName & """ ""Excel 12.0;"""
                        txtAuditTableNamewithDatabase = "[audit] IN """ & .fileName & """ ""Excel 12.0;"""
                    Case "Excel 2007 (XLSX)"
                        TableName = "[addlist] IN """ & .fileName & """ ""Excel 12.0 xml;"""
                        txtAuditTableNamewithDatabase = "[audit] IN """ & .fileName & """ ""Excel 12.0 xml;"""
                    Case "Fixed Length"
                        ' Form handles exporting
                End Select

                ' In accent mode the shared connection is closed so the work database can be
                ' compacted into OEMdb.mdb in the work folder, then reopened. The copy's addlist
                ' is converted by ChangeWindowsToOEM and the copy becomes dbe, so the conversion
                ' never touches the working data. Any earlier copy is deleted first so the compact
                ' writes a new file.
                If .accentModeDOS Then
                    'copy finished productions to another DB and change accent characters to western here!  DO NOT USE THE FIXED LENGTH!!
                    ImpFile.CloseADO()
                    If System.IO.File.Exists(GetWorkPath("OEMdb.mdb")) Then Kill(GetWorkPath("OEMdb.mdb"))
                    CompactMDB(ImpFile.WorkName, GetWorkPath("OEMdb.mdb"))
                    ImpFile.OpenADO()
                    dbe = DBADO.OpenDatabase(GetWorkPath("OEMdb.mdb"), DBADO.DatabaseTypeEnum.Access2000, False, "")

                    ChangeWindowsToOEM(dbe.OpenRecordSet("addlist"))
                Else
                    ' Otherwise the export reads straight from the shared work connection; both
                    ' branches below set dbe to ImpFile.dbADO, which the Finally block leaves
                    ' open.
                    ImpFile.rsADO = ImpFile.dbADO.OpenRecordSet("addlist")
                    If .exportType = "MS Access ACCDB" Or .exportType = "Excel 2007 (XLSX)" Or .exportType = "Excel 2007 (XLSB)" Then
                        dbe = ImpFile.dbADO
                    Else
                        dbe = ImpFile.dbADO
                    End If
                End If

                'Build sql statement here
                SQL = "SELECT " & txtFieldNames & " FROM (" & "SELECT " & txtSQLFields & " FROM addlist " & txtWhereClause
                ' Records removed by NCOA, CMA or CDL processing sit in their own purged tables.
                ' When the job ran that step and the table exists, the same filtered select over
                ' it is joined with UNION, which also drops duplicate rows.
                If ImpFile.hasNCOA And dbe.DoesTableExist("purgedNixies") Then
                    'MF9-1490
                    SQL += " UNION SELECT " & txtSQLFields & " FROM purgedNixies " & txtWhereClause
                End If
                If ImpFile.hasCMA And dbe.DoesTableExist("purgedCMA") Then
                    'MF9-1490
                    SQL += " UNION SELECT " & txtSQLFields & " FROM purgedCMA " & txtWhereClause
                End If

                If ImpFile.hasCDL And dbe.DoesTableExist("purgedCDL") Then
                    'MF9-1490
                    SQL += " UNION SELECT " & txtSQLFields & " FROM purgedCDL " & txtWhereClause
                End If

                ' The ORDER BY follows the last UNION member, so it sorts the combined rows; the
                ' closing parenthesis ends the derived table opened after FROM.
                SQL += " " & txtOrderBySelect & ")"

                'Export it all
                If .exportType = "Fixed Length" Then
                    ' Fixed-length output is produced by FormFixedLengthExport2 with the stored
                    ' template. The audit table is exported only after the main file succeeds, to
                    ' a sibling named base name plus Audit followed by what StripButExtension
                    ' keeps of the original name.
                    Using newExportfix As New FormFixedLengthExport2
                        Success = newExportfix.ShowExport(SQL, .fileName, False, dbe, False, .fixedLengthTemplate)
                        If Success And ExportOptions.includeAuditLog Then
                            SQL = "SELECT * FROM audit"
                            Success = newExportfix.ShowExport(SQL, ExportFilePath & "\" & ExportFileNameNoExt & "Audit" & StripButExtension(StripPathName(.fileName)), False, dbe, False, .fixedLengthTemplate)
                        End If
                    End Using
                ElseIf .exportType = "Tab Delimited" Or .exportType = "Comma Delimited" Or .exportType = "Specify Delimiter" Then
                    ' Tab and comma map to their characters; Specify Delimiter uses the user's
                    ' text exactly as given.
                    Dim delimiterCharacter As String = If(.exportType = "Tab Delimited", vbTab, If(.exportType = "Comma Delimited", ",", .txtSpecifyDelimiter))

                    Success = ExportDelimited(.fileName, SQL, False, dbe, delimiterCharacter, .txtHeaders, .txtFieldQuotes, .characterSet)

                    ' The audit file reuses the main file's connection and formatting options and
                    ' is written only after a successful main export. A failure in either leaves
                    ' Success False, so no success message appears.
                    If Success And ExportOptions.includeAuditLog Then
                        SQL = "SELECT * FROM audit"
                        Success = ExportDelimited(ExportFilePath & "\" & ExportFileNameNoExt & "Audit" & StripButExtension(StripPathName(.fileName)), SQL, False, dbe, delimiterCharacter, .txtHeaders, .txtFieldQuotes, .characterSet)
                    End If
                Else
                    ' Table-based formats wrap the query in SELECT ... INTO, so the database
                    ' engine creates and fills the target table itself. Success is set as soon as
                    ' Execute returns without throwing.
                    SQL = "SELECT " & txtFieldNames & " INTO " & TableName & " FROM (" & SQL & ")"
                    dbe.Execute(SQL)
                    If ExportOptions.includeAuditLog Then
                        SQL = "SELECT * INTO " & txtAuditTableNamewithDatabase & " FROM audit"
                        dbe.Execute(SQL)
                    End If

                    Success = True
                End If
            End With
            ' The message appears only when one of the three write paths reported success.
            If Success Then IAddressMessage(Nothing, MessageType.mtInformation, Lt("Exported successfully."), "Export Successful")

        Catch ex As Exception
            ' Err is filled from the caught exception, and its number picks the message. Number
            ' 429 is handled as missing Office drivers: the user may run AccessDatabaseEngine.exe
            ' from the iAddress folder, or open a web search for it when that installer is absent.
            If Err.Number = 429 Then
                If MsgBox(Lt("iAddress couldn't find the Microsoft Office drivers. Would you like to run the installer?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Lt("Microsoft Office Drivers Missing")) = MsgBoxResult.Yes Then
                    If Dir(AddDirSep(GetIAddressPath()) & "AccessDatabaseEngine.exe", vbNormal) = "" Then
                        If MsgBox(Lt("Unable to find the Access Database Engine installer. Would you like to be directed to the installer?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Lt("Unable to Find Microsoft Office Drivers Installer")) = MsgBoxResult.Yes Then
                            Dim strUrl As String = "https://www.google.ca/search?q=access+database+engine&oq=access+database+engine&aqs=chrome.0.69i57j0l3j69i62l2.3923j0&sourceid=chrome&ie=UTF-8#bav=on.2,or.r_cp.r_qf.&fp=c79ffe694d8ab3c6&q=access+database+engine+site:microsoft.com"
                            LaunchBrowser(Le(strUrl))
                        End If
                    Else
                        ' Runs the installer elevated with /passive, waits for it while owned by
                        ' the main menu window, then pumps messages before confirming.
                        ShellAndWaitAdmin(modSettings.GetIAddressPath(), "AccessDatabaseEngine.exe", "/passive", GetFormMainMenu().Handle.ToInt32())
                        Application.DoEvents()

                        MsgBox(Lt("Microsoft Office ACE drivers should now be installed."), MsgBoxStyle.OkOnly, "iAddress™")
                    End If
                End If
            ElseIf Err.Number = 3170 Then
                ' Error 3170 is reported as a missing installable ISAM for the chosen format; any
                ' other error is reported as an unwritable target folder.
                IAddressMessage(Err, MessageType.mtFatal, Lt("The selected export file type does not have appropriate drivers available."), Lt("Invalid Installable ISAM"))
            Else
                IAddressMessage(Err, MessageType.mtFatal, Lt("Cannot write file, either folder does not exist or cannot be written to."), "Failed to Export File")
            End If
        Finally
            ' Reference comparison tells the OEM copy apart from the shared connection, so the
            ' shared ImpFile.dbADO stays open for the rest of the application.
            If (Not dbe Is Nothing AndAlso Not dbe.Equals(ImpFile.dbADO)) Then
                dbe.Close()
                dbe = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ORDER BY text for the chosen order, or an empty string when the order matches no
    ''' case. The list-order variants first sort on IIF(ISNULL(LISTORDER),2,1). With uncodedAtEnd,
    ''' the ascending sort puts coded rows (1) before uncoded ones (2); otherwise uncoded rows come
    ''' first. IADDRESSID is the last key, so ties resolve in a fixed order.
    ''' </summary>
    Private Function GetOrderByClauseCA(ByRef ExportOptions As ExtendedExportOptions) As String
        GetOrderByClauseCA = ""
        With ExportOptions

            Select Case .order
                Case ExportOrderByENUM.ID
                    GetOrderByClauseCA = "ORDER BY IADDRESSID ASC"
                Case ExportOrderByENUM.ReverseID
                    GetOrderByClauseCA = "ORDER BY IADDRESSID DESC"
                Case ExportOrderByENUM.AscListOrder
                    ' Reverse-in-bundles keeps pallets, bags and bundles ascending but walks
                    ' LISTORDER backwards inside each bundle.
                    If .orderReverseInBundles Then
                        GetOrderByClauseCA = "ORDER BY IIF(ISNULL(LISTORDER),2,1) " & If(.uncodedAtEnd, "ASC", "DESC") & ", PALLET ASC, BAG ASC, BUN ASC, LISTORDER DESC, IADDRESSID DESC"
                    Else
                        'samples are pulled from unsorted.  if the list is unsorted the order hasn't been set to listorder.
                        'in this case if the listorder is selected we order by the sequential list order (addlist.listorder)
                        GetOrderByClauseCA = "ORDER BY IIF(ISNULL(LISTORDER),2,1) " & If(.uncodedAtEnd, "ASC", "DESC") & ", LISTORDER ASC, IADDRESSID ASC"
                    End If
                Case ExportOrderByENUM.DescListOrder
                    If .orderReverseInBundles Then
                        ' Here the containers run descending while the rows inside each bundle run
                        ' ascending, mirroring the ascending case.
                        GetOrderByClauseCA = "ORDER BY IIF(ISNULL(LISTORDER),2,1) " & If(.uncodedAtEnd, "ASC", "DESC") & ", PALLET DESC, BAG DESC, BUN DESC, LISTORDER ASC, IADDRESSID ASC"
                    Else
                        GetOrderByClauseCA = "ORDER BY IIF(ISNULL(LISTORDER),2,1) " & If(.uncodedAtEnd, "ASC", "DESC") & ",LISTORDER DESC, IADDRESSID DESC"
                    End If
                Case ExportOrderByENUM.FieldName
                    ' The chosen field name is inserted as given, without brackets.
                    GetOrderByClauseCA = "ORDER BY " & .orderByField_FieldName & " " & If(.orderByField_Ascending, "ASC", "DESC")
            End Select
        End With
    End Function

    ''' <summary>
    ''' Builds the WHERE clause from up to five groups joined with AND: a QR response test, the
    ''' VALID status list, the NCOA/CMA/CDL move filters ORed together, and the sorted/uncoded test.
    ''' Each group is appended with a trailing AND that is cut at the end, so an empty result means
    ''' no filter.
    ''' </summary>
    Private Function GetWhereClauseCA(ByRef ExportOptions As ExtendedExportOptions) As String
        Dim Where As String = "", clause As String = ""
        With ExportOptions
            clause = ""
            ' Status codes V, C, U and G are collected as comma-prefixed quoted letters, and
            ' Mid(clause, 2) drops the first comma. Example: valid and corrected selected,
            ' questionable not, gives (VALID in ('V','C') AND NOT (left(iAddStatus,1)='Q' OR
            ' mid(iAddStatus,4,1)='Q')).
            If .selectValid Then clause &= ",'V'"
            If .selectCorrected Then clause &= ",'C'"
            If .selectUncorrectable Then clause &= ",'U'"
            If .selectForeign Then clause &= ",'G'"

            If Len(clause) > 0 Then
                clause = "VALID in (" & Mid(clause, 2) & ")"
                ' Questionable means Q as the first or fourth character of iAddStatus; the
                ' exclusion is added only when a status list exists.
                If Not .selectQuestionable Then clause &= " AND NOT (left(iAddStatus,1)='Q' OR mid(iAddStatus,4,1)='Q')"
                clause = "(" & clause & ")"
            End If

            ' Sorted means BAGBUN is filled and uncoded means it is null, optionally limited to
            ' three Canadian country spellings. Choosing both ORs them, and the pair is
            ' parenthesised.
            If .selectSorted Then Where &= "BAGBUN IS NOT NULL"

            If .selectUncoded Then 'not coded
                Dim uncodedClause As String = "BAGBUN IS NULL"
                If .selectUncodedCAOnly Then uncodedClause &= " AND (country='canada' or country ='ca' or country='can')"

                If Len(Where) = 0 Then
                    Where = uncodedClause
                Else
                    Where = Where & " OR " & uncodedClause
                End If
            End If
            If Len(Where) <> 0 Then Where = "(" & Where & ")"

            Dim NCOA As String = "", CMA As String = "", CDL_MOVERSVALUE As String = ""
            ' NCOA filters apply only when the job ran NCOA. Match types are read from the second
            ' character of the NCOA code, so individuals and families give mid(NCOA,2,1) IN
            ' ('I','F'), and adding nonmatches appends OR NCOA='NM'. With matches selected but no
            ' type chosen, no match test is added.
            If ImpFile.hasNCOA Then
                NCOA = ""

                If .selectNCOAMatches Then 'all matches
                    If .selectNCOAMatchesIndividual Then NCOA &= ",'I'" 'get individuals
                    If .selectNCOAMatchesFamily Then NCOA &= ",'F'" 'get families
                    If .selectNCOAMatchesBusiness Then NCOA &= ",'B'" 'get businesses
                    If Len(NCOA) > 0 Then NCOA = "mid(NCOA,2,1) IN (" & Mid(NCOA, 2) & ")"
                End If
                If .selectNCOANonmatches Then  'nonmatches
                    If Len(NCOA) > 0 Then NCOA &= " OR "
                    NCOA &= "NCOA='NM'"
                End If
                If .selectNCOAUnmatcheables Then 'unmatcheables
                    If Len(NCOA) > 0 Then NCOA &= " OR "
                    NCOA &= "NCOA='UM'"
                End If
                If .selectNCOANixies Then 'nixies
                    If Len(NCOA) > 0 Then NCOA &= " OR "
                    NCOA &= "NCOA='UN'"
                End If
            End If


            ' A job that ran CMA or CDL always gets one of two tests for that step. Without the
            ' select flag it keeps only UM/NM codes; with the flag it keeps only UC/AC or UD/AD
            ' respectively.
            If ImpFile.hasCMA Then
                CMA = "DNM_CODES IN('UM','NM')"
                If .selectCMA Then CMA = "DNM_CODES IN('UC','AC')"
            End If
            If ImpFile.hasCDL Then
                CDL_MOVERSVALUE = "MVUP_CODES IN('UM','NM')"
                If .selectCDL Then CDL_MOVERSVALUE = "MVUP_CODES IN('UD','AD')"
            End If


            Dim QR_union_str As String = ""
            ' LoadQRCTable runs before a clause naming QRRESPONSE is built. Selecting both hits
            ' and misses adds no condition, one of them adds an IN or NOT IN subquery on
            ' iAddressID, and neither adds nothing.
            If .selectQRcodes Then
                Using obj As New QRCc(modiAddressSave.GetUserInputPath(), modiAddressSave.GetUserOutputPath())
                    obj.LoadQRCTable()
                End Using
                If .selectQRcodeHit And .selectQRcodeMiss Then
                    QR_union_str = ""
                Else
                    If .selectQRcodeHit Then
                        QR_union_str &= " iAddressID in (select id from QRRESPONSE) AND "
                    ElseIf .selectQRcodeMiss Then
                        QR_union_str &= " iAddressID not in (select id from QRRESPONSE) AND "
                    End If
                End If
            End If


            ' codedClause keeps the sorted/uncoded test while Where is reused as the accumulator.
            ' The QR part already ends with AND, matching the suffix every later group adds.
            Dim codedClause As String = Where
            If Len(clause) > 0 Then
                Where = QR_union_str & clause & " AND "
            Else
                Where = QR_union_str
            End If

            ' The move filters share one parenthesised group, so a record passes if it meets any
            ' one of them.
            If Len(NCOA) > 0 Or Len(CMA) > 0 Or Len(CDL_MOVERSVALUE) > 0 Then
                Where &= "("
                If Len(NCOA) > 0 Then Where &= NCOA & If(Len(CMA) > 0 Or Len(CDL_MOVERSVALUE) > 0, " OR ", "")
                If Len(CMA) > 0 Then Where &= CMA & If(Len(CDL_MOVERSVALUE) > 0, " OR ", "")
                If Len(CDL_MOVERSVALUE) > 0 Then Where &= CDL_MOVERSVALUE
                Where &= ") AND "
            End If
            If Len(codedClause) > 0 Then Where &= codedClause & " AND "
            ' Every group ends with a five-character AND suffix, removed here. Example: only the
            ' status list with questionable allowed gives WHERE (VALID in ('V')).
            If Len(Where) > 0 Then Where = "WHERE " & Mid(Where, 1, Len(Where) - 5)
        End With
        Return Where
    End Function

    ''' <summary>
    ''' Writes the query result as delimited text by walking an ADO recordset row by row. The file
    ''' is created or appended to, and is UTF-8 when characterSet is 65001, otherwise the system
    ''' default ANSI encoding. The recordset and progress bar are released in Finally. Returns True
    ''' on success and False after reporting an error.
    ''' </summary>
    Public Function ExportDelimitedOLD(ByRef filename As String, ByRef SQL As String, ByRef append As Boolean, ByRef exportDB As DBADO,
                                    ByRef delimiter As String,
                                    ByRef exportColumnHeaders As Boolean,
                                    ByVal surroundWithQuotes As Boolean,
                                    ByRef characterSet As String) As Boolean
        ' Stays -1 when the result has no BAGBUN column, so no value gets the leading space added
        ' below.
        Dim delimiterIndex As Integer = -1

        LogIt(Lt("Exporting csv"), LogType.LogType_Both, False)

        SetPBar(Lt("Counting export records"))
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter ExportDelimitedOLD")
        Dim rs As ADODB.Recordset = Nothing
        Dim watch As Stopwatch = Stopwatch.StartNew()
        watch.Reset()
        watch.Start()
        Try
            D.FileLog(D.LOG_FILE_Export, Le("before openrecordset sql =" & SQL))

            ' One exact WHERE text is blanked before the query runs, so a filter written exactly
            ' that way is dropped.
            SQL = SQL.Replace("WHERE  Valid='V'  or Valid='C'  or (Valid not in ('C', 'V'))", " ")

            rs = exportDB.OpenRecordSet(SQL)
            D.FileLog(D.LOG_FILE_Export, Le("before count"))
            ' recordCount is used only for the progress percentage and caption.
            Dim recordCount As Long = DBADO.RecordCount(rs, ImpFile.DbTemp)
            D.FileLog(D.LOG_FILE_Export, Le("after count"))

            SetPBar(Lt("Exporting Database"))
            For p As Integer = 0 To rs.Fields.Count - 1
                If UCase(rs.Fields(p).Name) = "BAGBUN" Then
                    delimiterIndex = p
                    Exit For
                End If
            Next

            D.FileLog(D.LOG_FILE_Export, "Counting export records2")
            ' A 128 KB buffered stream opened with FileShare.None keeps other processes out of the
            ' file while it is written.
            Using fs As System.IO.FileStream = New System.IO.FileStream(filename, If(append, IO.FileMode.Append, IO.FileMode.Create), IO.FileAccess.Write, IO.FileShare.None, 131072)
                Using sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs, If(characterSet = "65001", System.Text.Encoding.UTF8, System.Text.Encoding.Default))
                    Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder()

                    Dim counter As Integer = 0

                    D.FileLog(D.LOG_FILE_Export, Le("Counting export records3"))
                    ' Header names are quoted whenever surroundWithQuotes is set, regardless of
                    ' column type, and written as one line.
                    If exportColumnHeaders Then
                        For i As Integer = 0 To rs.Fields.Count - 1
                            If i <> 0 Then sb.Append(delimiter)
                            If surroundWithQuotes = True Then
                                sb.Append("""")
                                sb.Append(rs.Fields(i).Name)
                                sb.Append("""")
                            Else
                                sb.Append(rs.Fields(i).Name)
                            End If
                        Next
                        sb.AppendLine()
                        sw.Write(sb.ToString().ToCharArray())
                    End If

                    Dim lastupdate As Integer = System.DateTime.Now.Second
                    D.FileLog(D.LOG_FILE_Export, Le("Counting export records4"))
                    While Not rs.EOF
                        counter = counter + 1
                        Dim value As String
                        For i As Integer = 0 To rs.Fields.Count - 1
                            ' Each value is trimmed, and a non-blank BAGBUN value then gains one
                            ' leading space, so A12 becomes a space followed by A12.
                            value = If(delimiterIndex = i AndAlso Not String.IsNullOrWhiteSpace(FVSADODB(rs.Fields(i))), Space(1), String.Empty) & FVSADODB(rs.Fields(i)).Trim

                            If characterSet = "65001" Then
                                value = encodeUTF8(value)
                            End If

                            ' A value is quoted when quoting is on and the column holds text, or
                            ' whenever it contains the delimiter, with inner quotes doubled: a"b
                            ' becomes "a""b". Line breaks are flattened to spaces afterwards so
                            ' each record stays on one line.
                            If (surroundWithQuotes And DBADO.IsColumnString(rs.Fields(i).Type)) Or value.Contains(delimiter) Then
                                value = """" & Replace(value, """", """""") & """"
                            End If
                            If i <> 0 Then sw.Write(delimiter)
                            value = value.Replace(Environment.NewLine, " ").Replace(vbLf, " ").Replace(vbCr, " ")

                            sw.Write(value)
                        Next
                        ' With Chr(0) as the delimiter, each record also ends with Chr(0) instead
                        ' of a line break.
                        If delimiter <> Chr(0) Then
                            sw.WriteLine()
                        Else
                            sw.Write(Chr(0))
                        End If

                        ' Progress refreshes only when the clock's second changes, about once a
                        ' second, and DoEvents lets the UI repaint during long exports.
                        If lastupdate <> System.DateTime.Now.Second Then
                            D.FileLog(D.LOG_FILE_Export, Lt("Counting export records COUNTER=" & counter & " recordCount=" & recordCount))
                            MovePBarCaption((counter / recordCount) * 100, Lt("Exporting Database") & Le(": ") & counter & Space(1) & Lt("of") & Space(1) & recordCount)

                            lastupdate = System.DateTime.Now.Second
                            Application.DoEvents()
                        End If
                        rs.MoveNext()
                    End While
                    MovePBar(100)
                End Using
            End Using

            LogIt(Lt("Closed Successfully"), LogType.LogType_Both, False)
            watch.Stop()
            D.FileLog(D.LOG_FILE_STOPWATCH, "Exit ExportDelimitedOLD:" & watch.Elapsed.ToString())
            Return True
        Catch ex As Exception
            ' In US mode, a query containing PROV or PC anywhere, upper-cased, gets a message
            ' about the STATE and ZIP renames. Exit Try skips the generic report, and the function
            ' then ends with its default False.
            If ImpFile.currentCountryMode = "US_DB" Then
                'MF9-569
                If SQL.ToUpper().Contains("PROV") OrElse SQL.ToUpper().Contains("PC") Then
                    Dim strError As String = Lt("Export failed because PROV and PC columns have been renamed to STATE and ZIP for US jobs.") & Environment.NewLine & Lt("Please update the columns names selected for export")
                    LogIt(strError, LogType.LogType_Both, False)
                    IAddressMessage(Le("IADD:1042b. ") & strError, MessageType.mtFatal)
                    Exit Try
                End If
            End If

            LogIt(Lt("Error") & Le(": ") & ex.Message, LogType.LogType_Both, False)
            D.FileLog(D.LOG_FILE_Export, ex)
            GenericException(ex, Le("IADD:1042"))
            Return False
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
            UnsetPBar()
        End Try
    End Function

    ''' <summary>
    ''' The current delimited writer loads the whole result into a DataTable via GetDataTable, so
    ''' recordCount is the exact row count. Rows are then written with the same trimming, BAGBUN
    ''' spacing, quoting, flattening and terminator rules as ExportDelimitedOLD. Text is UTF-8 for
    ''' characterSet 65001 and code page 1252 otherwise. A column counts as text when its DataType
    ''' is String.
    ''' </summary>
    Public Function ExportDelimited(ByRef filename As String, ByRef SQL As String, ByRef append As Boolean, ByRef exportDB As DBADO,
                                    ByRef delimiter As String,
                                    ByRef exportColumnHeaders As Boolean,
                                    ByVal surroundWithQuotes As Boolean,
                                    ByRef characterSet As String) As Boolean
        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter ExportDelimited")
        Dim watch As Stopwatch = Stopwatch.StartNew()
        watch.Reset()
        watch.Start()

        Dim delimiterIndex As Integer = -1
        LogIt(Lt("Exporting csv"), LogType.LogType_Both, False)
        SetPBar(Lt("Counting export records"))
        Try
            D.FileLog(D.LOG_FILE_Export, Le("before openrecordset"))
            Dim rs As DataTable = exportDB.GetDataTable(SQL)
            D.FileLog(D.LOG_FILE_Export, Le("before count"))
            Dim recordCount As Long = rs.Rows.Count
            D.FileLog(D.LOG_FILE_Export, Le("after count"))
            SetPBar(Lt("Exporting Database"))
            For p As Integer = 0 To rs.Columns.Count - 1
                If UCase(rs.Columns(p).ColumnName) = "BAGBUN" Then
                    delimiterIndex = p
                    Exit For
                End If
            Next

            D.FileLog(D.LOG_FILE_Export, Le("Counting export records2"))
            Using fs As System.IO.FileStream = New System.IO.FileStream(filename, If(append, IO.FileMode.Append, IO.FileMode.Create), IO.FileAccess.Write, IO.FileShare.None, 131072)
                Using sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs, If(characterSet = "65001", System.Text.Encoding.UTF8, System.Text.Encoding.GetEncoding(1252)))
                    Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder()

                    Dim counter As Integer = 0
                    Dim value As String

                    D.FileLog(D.LOG_FILE_Export, Le("Counting export records3"))
                    If exportColumnHeaders Then
                        For i As Integer = 0 To rs.Columns.Count - 1
                            If i <> 0 Then sb.Append(delimiter)
                            If surroundWithQuotes = True Then
                                sb.Append("""")
                                sb.Append(rs.Columns(i).ColumnName)
                                sb.Append("""")
                            Else
                                sb.Append(rs.Columns(i).ColumnName)
                            End If
                        Next
                        sb.AppendLine()
                        sw.Write(sb.ToString().ToCharArray())
                    End If

                    Dim lastupdate As Integer = System.DateTime.Now.Second
                    D.FileLog(D.LOG_FILE_Export, Le("Counting export records4"))
                    For Each row As DataRow In rs.Rows
                        counter = counter + 1
                        For i As Integer = 0 To rs.Columns.Count - 1
                            ' DBNull values become empty strings through ToString, so nulls export
                            ' as empty fields.
                            value = If(delimiterIndex = i AndAlso Not String.IsNullOrWhiteSpace(row(i).ToString), Space(1), String.Empty) & row(i).ToString.Trim
                            If characterSet = "65001" Then
                                value = encodeUTF8(value)
                            End If
                            If (surroundWithQuotes AndAlso GetType(System.String) = rs.Columns(i).DataType) Or value.Contains(delimiter) Then
                                value = """" & Replace(value, """", """""") & """"
                            End If
                            If i <> 0 Then sw.Write(delimiter)
                            value = value.Replace(Environment.NewLine, " ").Replace(vbLf, " ").Replace(vbCr, " ")

                            sw.Write(value)
                        Next
                        If delimiter <> Chr(0) Then
                            sw.WriteLine()
                        Else
                            sw.Write(Chr(0))
                        End If

                        ' recordCount equals the rows being looped over, so the division runs only
                        ' after at least one row exists.
                        If lastupdate <> System.DateTime.Now.Second Then
                            D.FileLog(D.LOG_FILE_Export, Lt("Counting export records COUNTER=" & counter & " recordCount=" & recordCount))
                            MovePBarCaption((counter / recordCount) * 100, Lt("Exporting Database") & Le(": ") & counter & Space(1) & Lt("of") & Space(1) & recordCount)

                            lastupdate = System.DateTime.Now.Second
                            Application.DoEvents()
                        End If
                    Next
                    MovePBar(100)
                End Using
            End Using

            LogIt(Lt("Closed Successfully"), LogType.LogType_Both, False)
            watch.Stop()
            D.FileLog(D.LOG_FILE_STOPWATCH, "Exit ExportDelimited:" & watch.Elapsed.ToString())
            Return True
        Catch ex As Exception
            ' Same US-mode PROV/PC message as the older writer; after Exit Try the function
            ' returns False.
            If ImpFile.currentCountryMode = "US_DB" Then
                'MF9-569
                If SQL.ToUpper().Contains("PROV") OrElse SQL.ToUpper().Contains("PC") Then
                    Dim strError As String = Lt("Export failed because PROV and PC columns have been renamed to STATE and ZIP for US jobs.") & Environment.NewLine & Lt("Please update the columns names selected for export")
                    LogIt(strError, LogType.LogType_Both, False)
                    IAddressMessage(Le("IADD:1042b. ") & strError, MessageType.mtFatal)
                    Exit Try
                End If
            End If

            LogIt(Lt("Error") & Le(": ") & ex.Message, LogType.LogType_Both, False)
            D.FileLog(D.LOG_FILE_Export, ex)
            GenericException(ex, Le("IADD:1042"))
            Return False
        Finally
            UnsetPBar()
        End Try
    End Function

    ''' <summary>
    ''' Writes a SQL script that updates an external table from the corrected addresses.
    ''' mappedFields(0) names the unique ID column shared by both sides, and mappedFields(1) to (5)
    ''' name target columns for add, add2, CITY, PROV and PC. One UPDATE per addlist row, in ID
    ''' order, is followed by commit;. With auditLog set, one INSERT per audit row into
    ''' writeToTableName_audit follows with its own commit;. The output file is overwritten and
    ''' always disposed.
    ''' </summary>
    Public Sub DoWriteSQLFile(ByRef inVal As ExportSQLOptions, ByVal writeToTableName As String)
        Dim addlistRS As ADODB.Recordset = Nothing
        Dim auditRS As ADODB.Recordset = Nothing
        Dim auditInsertRs As ADODB.Recordset = Nothing
        Dim quotes As String
        Dim tempValue As String
        Dim auditInsertSQL As String
        Dim sql As String = ""
        Dim sqlSetValues As String
        With inVal
            ' The ID column must exist in ADDLIST before anything is written; otherwise the user
            ' is warned and no file is created.
            If ImpFile.DbTemp.DoesFieldExist("ADDLIST", .mappedFields(0)) = False Then
                MsgBox(Lt("Imported data does not contain unique ID field."), MsgBoxStyle.Exclamation, "iAddress™")
                Exit Sub
            End If
            Dim outfile As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(.fileName, False)
            Try
                Try
                    addlistRS = ImpFile.DbTemp.OpenRecordSet("SELECT * FROM ADDLIST ORDER BY " & .mappedFields(0))
                    ' The chosen quote wraps both text values and a text ID; doubling it inside
                    ' values keeps each literal intact.
                    If .doubleQuote = True Then
                        quotes = Chr(34)
                    Else
                        quotes = "'"
                    End If
                    While Not addlistRS.EOF
                        sql = "update " & writeToTableName & " set "
                        sqlSetValues = ""
                        For i As Integer = 1 To .mappedFields.Count - 1
                            ' An empty mapping skips that column, so the SET list holds only
                            ' mapped columns. The list is built with leading commas and
                            ' Mid(sqlSetValues, 2) drops the first.
                            Select Case .mappedFields(i)
                                Case ""
                                Case Else
                                    sqlSetValues &= "," & .mappedFields(i)
                                    If i = 1 Then
                                        sqlSetValues &= SQLsetValue(addlistRS, "add", quotes)
                                    ElseIf i = 2 Then
                                        sqlSetValues &= SQLsetValue(addlistRS, "add2", quotes)
                                    ElseIf i = 3 Then
                                        sqlSetValues &= SQLsetValue(addlistRS, "CITY", quotes)
                                    ElseIf i = 4 Then
                                        sqlSetValues &= SQLsetValue(addlistRS, "PROV", quotes)
                                    ElseIf i = 5 Then
                                        sqlSetValues &= SQLsetValue(addlistRS, "PC", quotes)
                                    End If
                            End Select
                        Next
                        ' Rows with no mapped column produce no statement.
                        If Len(sqlSetValues) > 0 Then
                            tempValue = FVSADODB(addlistRS.Fields(.mappedFields(0)))
                            ' A TEXT ID is quoted unless it already starts and ends with the quote
                            ' character: with ', O'Neil becomes 'O''Neil' while '123' is kept. A
                            ' NUMERIC ID has quote characters stripped. Example line: update T set
                            ' COL1='A',COL3='B' where ID=42;
                            If .uniqueIDFileType = "TEXT" Then
                                If Len(tempValue) > 1 Then
                                    If Mid(tempValue, 1, 1) <> quotes Or Mid(tempValue, Len(tempValue), 1) <> quotes Then
                                        tempValue = quotes & Replace(tempValue, quotes, quotes & quotes) & quotes
                                    End If
                                Else
                                    tempValue = quotes & Replace(tempValue, quotes, quotes & quotes) & quotes
                                End If
                            ElseIf .uniqueIDFileType = "NUMERIC" Then
                                tempValue = Replace(tempValue, quotes, "")
                            End If
                            sql &= Mid(sqlSetValues, 2) & " where " & .mappedFields(0) & "=" & tempValue
                            outfile.WriteLine(sql & ";")
                        End If
                        addlistRS.MoveNext()
                    End While
                    outfile.WriteLine("commit;")
                Catch ex As Exception
                    ' Failures while writing updates are rethrown wrapped with a translated
                    ' message; the outer Finally still closes the file.
                    Throw New Exception(Lt("Failed in sql export."), ex)
                Finally
                    If addlistRS IsNot Nothing Then
                        addlistRS.Close()
                        addlistRS = Nothing
                    End If
                End Try
                ' The audit column list holds every audit column except ID, upper-cased and
                ' comma-joined, with the trailing comma cut.
                If .auditLog = True Then
                    Dim logColumns As String = ""
                    Try
                        Dim selectSQL As String = "SELECT * FROM audit"
                        auditRS = ImpFile.DbTemp.OpenRecordSet(selectSQL)
                        For i As Integer = 0 To auditRS.Fields.Count - 1
                            If UCase(auditRS.Fields(i).Name) <> "ID" Then logColumns &= UCase(auditRS.Fields(i).Name) & ","
                        Next
                        logColumns = Left(logColumns, Len(logColumns) - 1)
                    Finally
                        If auditRS IsNot Nothing Then
                            auditRS.Close()
                            auditRS = Nothing
                        End If
                    End Try
                    Try
                        ' Each audit row is joined to addlist through iaddressid, so its id is the
                        ' external unique ID. With no matching rows the sub returns early, and the
                        ' Finally blocks still close the recordset and the file.
                        Dim selectSQL As String = "SELECT addlist." & .mappedFields(0) & " as id," & logColumns & " FROM AUDIT, addlist where audit.id = addlist.iaddressid"
                        auditInsertRs = ImpFile.DbTemp.OpenRecordSet(selectSQL)
                        If auditInsertRs.EOF Or auditInsertRs.BOF Then
                            Exit Sub
                        End If
                        ' The column list is built once and reused as the prefix of every INSERT;
                        ' values follow in the same field order.
                        auditInsertSQL = "insert into " & writeToTableName & "_audit columns ("
                        For i As Integer = 0 To auditInsertRs.Fields.Count - 1
                            If i > 0 Then auditInsertSQL &= ","
                            auditInsertSQL &= auditInsertRs.Fields(i).Name
                        Next
                        auditInsertSQL &= ") "

                        While Not (auditInsertRs.EOF) And Not (auditInsertRs.BOF)
                            sql = auditInsertSQL & "Values ("
                            For i As Integer = 0 To auditInsertRs.Fields.Count - 1
                                If i > 0 Then sql &= ","
                                sql &= SQLInsertSetValue(auditInsertRs, auditInsertRs.Fields(i).Name)
                            Next
                            outfile.WriteLine(sql & ");")
                            auditInsertRs.MoveNext()
                        End While
                        outfile.WriteLine("commit;")
                    Finally
                        If auditInsertRs IsNot Nothing Then
                            auditInsertRs.Close()
                            auditInsertRs = Nothing
                        End If
                    End Try
                End If
            Finally
                If outfile IsNot Nothing Then outfile.Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Returns the =value half of a SET assignment. Blank or whitespace values become =null; others
    ''' are wrapped in the given quote with inner quotes doubled, so O'Neil with ' gives ='O''Neil'.
    ''' </summary>
    Private Function SQLsetValue(ByRef rs As ADODB.Recordset, ByVal fieldname As String, ByVal quote As String) As String
        If String.IsNullOrWhiteSpace(FVSADODB(rs.Fields(fieldname))) Then
            Return "=null"
        Else
            Return "=" & quote & Replace(FVSADODB(rs.Fields(fieldname)), quote, quote & quote) & quote
        End If
    End Function

    ''' <summary>
    ''' Same rule for INSERT values, but always with double quotes and no equals sign: blank gives
    ''' null, and a"b gives "a""b".
    ''' </summary>
    Private Function SQLInsertSetValue(ByRef rs As ADODB.Recordset, ByVal fieldname As String) As String
        If String.IsNullOrWhiteSpace(FVSADODB(rs.Fields(fieldname))) Then
            Return "null"
        Else
            Return """" & Replace(FVSADODB(rs.Fields(fieldname)), """", """""") & """"
        End If
    End Function

End Module
