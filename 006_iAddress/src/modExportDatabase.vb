' Builds and runs one export of the working address table into a chosen file format: a database
' file, a dBase or Excel file, a delimited text file or a fixed-length text file. DoActualExport
' does the work in a fixed order. It builds the WHERE clause, opens or checks the target, picks
' the output columns, picks the ORDER BY, then runs the SQL for the format. Purged-record tables
' and an audit table can be added after the main rows. BuildSelections, GetDupesWhere, GetCMAWhere
' and GetCDLWhere supply SQL fragments, and ClearDupes with GetSplit removes repeated columns from
' the comma lists. The module-wide Option Compare Text makes string = comparisons here
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Diagnostics.CodeAnalysis
Imports System.IO
Imports ADODB

Module modExportDatabase
    ''' <summary>
    ''' Returns "SUCCESS" or "FAILURE", the empty string when a dialog or duplicate choice cancels,
    ''' or "3016" for some dBase failures. exportDB and exportrs are ByRef. The Excel path closes
    ''' both and leaves exportDB pointing at a fresh connection to the work database, so the caller
    ''' sees that change. A non-empty replacementWhere replaces every filter the export options
    ''' would build, including the duplicate filter. currentSection is updated before each risky
    ''' step so the Catch block can report where the failure happened.
    ''' </summary>
    Public Function DoActualExport(ByRef parent As System.Windows.Forms.Form, ByRef exportDB As DBADO, ByRef exportrs As Recordset, ByRef exportOptions As ExportOptions, replacementWhere As String, fixedLengthExportTemplate As String) As String

        Dim exportTable As String = ""
        ' Holds the output-side column names (aliases where a column is renamed). It feeds the
        ' no-fields check and ClearDupes, and it is the column list for the INSERT INTO statements
        ' that append purged rows.
        Dim orderByFields As String = ""
        Dim whereClause = ""
        ' The filter used for the purged-record tables. It equals whereClause except in
        ' sorted-only mode, where it tests listorder IS NULL instead of IS NOT NULL, and in
        ' duplicate mode, where GetDupesWhere handles it separately.
        Dim OrigWhereClause As String
        ' Comma list of SELECT expressions. It can hold aliases and right(...) padding
        ' expressions, so GetSplit must not split it on every comma.
        Dim selectFields As String = ""
        Dim auditTable As String = ""
        Dim i As Integer
        Dim tempString As String
        Dim newlen As Integer
        Dim orderBy As String = ""
        Dim selectFirstPart As String = ""
        Dim fieldName As String
        Dim isSelected As Boolean
        Dim hasCMACA As Boolean
        ' Set together with selectFirstPartField for each source column. Both keep their last
        ' values between loop passes but are only appended when isSelected is True.
        Dim viewByFields As String = ""   'Fields we want to display
        Dim selectFirstPartField As String = ""
        ' Maps internal column names such as "CITY" to the column names from the imported file. It
        ' uses the default case-sensitive string comparer, so BuildSelections only renames a
        ' column whose name matches a key exactly.
        Dim fieldMap As New Dictionary(Of String, String)
        Dim tick As String
        Dim TextRet As String
        Dim allPresent As Boolean
        Dim TextDelimitedExport As Boolean
        Dim tmpo As String = ""

        currentSection = "Doing actual export"
        Try
            ' dBase files are refused before any query runs when the base name has more than 8
            ' characters. For example, a base name of "ADDRESSES" (9 characters) returns "FAILURE"
            ' after the message.
            Select Case exportOptions.exportFileType
                Case "DBase V", "DBase IV", "DBase III"
                    Dim base = StripPathAndExtension(exportOptions.exportFile)
                    If base.Length > 8 Then
                        MsgBox(Lt("Export aborted because the DBASE export does not support file name longer than 8 characters.") & Environment.NewLine & Lt("File Name specified =") & StripPathName(exportOptions.exportFile), MsgBoxStyle.Critical, "iAddress™")
                        Return "FAILURE"
                    End If
            End Select


            ' A caller-supplied filter is used as-is for both clauses. None of the option-driven
            ' pieces below, duplicate filtering included, are applied in that case.
            If replacementWhere <> "" Then   'if some outside function (like the query form, fixlen export dialog) is giving us a where clause keep it
                whereClause = " WHERE " & replacementWhere
                OrigWhereClause = " WHERE " & replacementWhere
            Else    'otherwise build the where clause here
                ' Each chosen option appends a condition that starts with " or ", and the leading
                ' connector is cut off later with Mid. With valid and corrected both chosen, the
                ' text is " or Valid='V'  or Valid='C' ".
                If exportOptions.exportValidAddress = True Then
                    whereClause = whereClause & " or Valid='V' "
                End If
                If exportOptions.exportCorrectedAddress = True Then
                    whereClause = whereClause & " or Valid='C' "
                End If
                If exportOptions.exportUncorrectable = True Then
                    ' Catches every record that is neither valid nor corrected. With Valid NULL,
                    ' NOT IN gives NULL, so such rows are not matched by this term.
                    whereClause = whereClause & " or (Valid not in ('C', 'V')) "

                End If
                ' In CA mode the uncoded test is ORed in. Because SQL AND binds tighter than OR,
                ' the optional country test only limits the bagbun term, not the earlier ones. In
                ' US mode the test is ANDed onto the conditions built so far. INT mode adds
                ' nothing.
                If exportOptions.exportUncodedAddress = True Then
                    If ImpFile.currentCountryMode = "CA_DB" Then
                        whereClause = whereClause & " or bagbun is NULL "
                        If exportOptions.exportCanadian = True Then
                            whereClause = whereClause & " AND (country='canada' or country ='ca' or country='can')"
                        End If
                    ElseIf ImpFile.currentCountryMode = "US_DB" Then
                        whereClause = whereClause & " and listorder is null "
                    ElseIf ImpFile.currentCountryMode = "INT_DB" Then
                    End If
                End If
                If exportOptions.exportForeign = True Then
                    whereClause = whereClause & " or valid = 'G' "
                End If

                ' Matches a status whose first or fourth character is Q.
                If exportOptions.exportQuestionable = True Then
                    whereClause = whereClause & " or left(iAddStatus,1)='Q'  or mid(iAddStatus,4,1)='Q' "
                End If
                ' Sorted-only mode keeps two filters. whereClause keeps records with a list order,
                ' and OrigWhereClause keeps the same conditions with listorder IS NULL. Mid(…,5)
                ' drops " or ". For example, " or Valid='V' " becomes "WHERE (Valid='V' ) AND
                ' listorder IS NOT NULL ".
                If exportOptions.exportOnlySortedRecords = True Then
                    If Not String.IsNullOrWhiteSpace(whereClause) Then
                        OrigWhereClause = "WHERE (" & Mid(whereClause, 5) & ") AND (listorder IS NULL)"
                        whereClause = "WHERE (" & Mid(whereClause, 5) & ") AND listorder IS NOT NULL "
                    Else
                        OrigWhereClause = " WHERE listorder IS NULL"
                        whereClause = " WHERE listorder IS NOT NULL "
                    End If
                Else
                    ' The starting offset depends on which connector was written first. Mid(" or
                    ' Valid='V' ", 4) gives " Valid='V' ", while the US uncoded case drops four
                    ' characters for " and". With no option chosen, whereClause stays empty and
                    ' every record is exported.
                    OrigWhereClause = String.Empty
                    If Not String.IsNullOrWhiteSpace(whereClause) Then
                        If exportOptions.exportUncodedAddress = True And ImpFile.currentCountryMode = "US_DB" Then
                            whereClause = " WHERE " & Mid(whereClause, 5)
                        Else
                            whereClause = " WHERE " & Mid(whereClause, 4)
                        End If
                    End If
                End If
                ' Duplicate mode asks for a choice through a dialog, or through GetDupeOption
                ' under automation. GetDupesWhere then rewrites both clauses. An empty whereClause
                ' afterwards means the choice cleared the filter, and the export ends with an
                ' empty result and no message.
                If exportOptions.exportAsDuplicates Then
                    currentSection = "Do actual dupe export"

                    Dim DupeSel As Short

                    If Not typeAutomate.Automation_ON Then
                        Using getL As New FormExportDupeOptions2()
                            DupeSel = getL.GetExportDupeOption(parent)
                        End Using
                    Else
                        DupeSel = GetDupeOption()
                    End If
                    GetDupesWhere(DupeSel, whereClause, OrigWhereClause)
                    If whereClause = "" Then
                        Return String.Empty
                    End If
                End If

            End If
            currentSection = "Opening export database"



            'Open or create the database where we are gonna put the data
            Select Case exportOptions.exportFileType
                ' When a target table name is given, the existing database is opened. Otherwise a
                ' new file is written from the embedded empty template only if none exists yet,
                ' and the SELECT INTO later creates the addlist table in it.
                Case "MS Access ACCDB"
                    If Not String.IsNullOrWhiteSpace(exportOptions.AddAccessTable) Then
                        DBADO.OpenDatabase(exportOptions.exportFile, DBADO.DatabaseTypeEnum.Accdb, False, "")
                    Else
                        If Not File.Exists(exportOptions.exportFile) Then
                            DBADO.CreateDatabase(exportOptions.exportFile, My.Resources.EmptyACCDB, False)
                        End If
                    End If
                Case "Access 2000", "Access 97"
                    If Not String.IsNullOrWhiteSpace(exportOptions.AddAccessTable) Then
                        DBADO.OpenDatabase(exportOptions.exportFile, DBADO.DatabaseTypeEnum.Access2000, False, "")
                    Else
                        If Not File.Exists(exportOptions.exportFile) Then
                            DBADO.CreateDatabase(exportOptions.exportFile, My.Resources.EmptyMDB, False)
                        End If
                    End If
                Case "DBase III", "DBase IV", "DBase V"
                    'For dbasee, the paths cannot have any spaces. to make it easy, reject any directories with a space
                    tick = exportOptions.exportFile
                    Dim trimIndex As Integer
                    ' Each pass drops everything up to the next backslash and trims, so only the
                    ' text after the last backslash is left. For example, "C:\data\my list.dbf"
                    ' becomes "my list.dbf", which holds a space and ends the export with
                    ' "FAILURE".
                    trimIndex = InStr(tick, "\")
                    While trimIndex > 0
                        trimIndex = InStr(tick, "\")
                        tick = Trim(Mid(tick & " ", trimIndex + 1))
                        trimIndex = InStr(tick, "\")
                    End While
                    If InStr(tick, " ") > 0 Then
                        MsgBox(Lt("DBase files or the directory they are in cannot have a space in the na"), MsgBoxStyle.OkOnly, "iAddress™")
                        Return "FAILURE"
                    End If
            End Select

            ' Builds fieldMap from every input file definition. The first non-blank column name
            ' found for each internal field wins, because later definitions are skipped once a key
            ' exists.
            If (exportOptions.UseImportedFieldNames) Then
                Dim cityProv As String = String.Empty
                Dim cityState As String = String.Empty
                Dim cityProvPc As String = String.Empty
                Dim cityStateZip As String = String.Empty
                For Each iof As InputFileOptions In ImpFile.inputFileOptions
                    If (Not String.IsNullOrWhiteSpace(iof.add1Column) AndAlso Not fieldMap.ContainsKey("ADD")) Then
                        fieldMap.Add("ADD", iof.add1Column)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.add2Column) AndAlso Not fieldMap.ContainsKey("ADD2")) Then
                        fieldMap.Add("ADD2", iof.add2Column)
                    End If
                    ' The separate city column is mapped only when the file does not keep city and
                    ' province (or city, province and postal code) in one combined field.
                    If (Not iof.IsOneFieldCityProv() AndAlso Not iof.IsOneFieldCityProvPC() AndAlso Not String.IsNullOrWhiteSpace(iof.cityColumn) AndAlso Not fieldMap.ContainsKey("CITY")) Then
                        fieldMap.Add("CITY", iof.cityColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.provinceColumn) AndAlso Not fieldMap.ContainsKey("PROV")) Then
                        fieldMap.Add("PROV", iof.provinceColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.stateColumn) AndAlso Not fieldMap.ContainsKey("STATE")) Then
                        fieldMap.Add("STATE", iof.stateColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.postalCodeColumn) AndAlso Not fieldMap.ContainsKey("PC")) Then
                        fieldMap.Add("PC", iof.postalCodeColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.zipCodeColumn) AndAlso Not fieldMap.ContainsKey("ZIP")) Then
                        fieldMap.Add("ZIP", iof.zipCodeColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.fNameColumn) AndAlso Not fieldMap.ContainsKey("FNAM")) Then
                        fieldMap.Add("FNAM", iof.fNameColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.lNameColumn) AndAlso Not fieldMap.ContainsKey("LNAM")) Then
                        fieldMap.Add("LNAM", iof.lNameColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.name1Column) AndAlso Not fieldMap.ContainsKey("NAME1")) Then
                        fieldMap.Add("NAME1", iof.name1Column)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.name2Column) AndAlso Not fieldMap.ContainsKey("NAME2")) Then
                        fieldMap.Add("NAME2", iof.name2Column)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.name3Column) AndAlso Not fieldMap.ContainsKey("NAME3")) Then
                        fieldMap.Add("NAME3", iof.name3Column)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.countryColumn) AndAlso Not fieldMap.ContainsKey("COUNTRY")) Then
                        fieldMap.Add("COUNTRY", iof.countryColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.languageColumn) AndAlso Not fieldMap.ContainsKey("USER_LANG")) Then
                        fieldMap.Add("USER_LANG", iof.languageColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.bagBunColumn) AndAlso Not fieldMap.ContainsKey("BAGBUN")) Then
                        fieldMap.Add("BAGBUN", iof.bagBunColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.dmcColumn) AndAlso Not fieldMap.ContainsKey("DMC")) Then
                        fieldMap.Add("DMC", iof.dmcColumn)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_Urbanization) AndAlso Not fieldMap.ContainsKey("URBANIZATION")) Then
                        fieldMap.Add("URBANIZATION", iof.US_Urbanization)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_CarrierRoute) AndAlso Not fieldMap.ContainsKey("CARRIER_ROUTE")) Then
                        fieldMap.Add("CARRIER_ROUTE", iof.US_CarrierRoute)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_CountyCode) AndAlso Not fieldMap.ContainsKey("COUNTY_CODE")) Then
                        fieldMap.Add("COUNTY_CODE", iof.US_CountyCode)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_DeliveryPoint) AndAlso Not fieldMap.ContainsKey("DELIVERY_POINT")) Then
                        fieldMap.Add("DELIVERY_POINT", iof.US_DeliveryPoint)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_ELOT) AndAlso Not fieldMap.ContainsKey("ELOT")) Then
                        fieldMap.Add("ELOT", iof.US_ELOT)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_FirmCount) AndAlso Not fieldMap.ContainsKey("FLGFIRMCOUNT")) Then
                        fieldMap.Add("FLGFIRMCOUNT", iof.US_FirmCount)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_FirmName) AndAlso Not fieldMap.ContainsKey("FIRM_NAME")) Then
                        fieldMap.Add("FIRM_NAME", iof.US_FirmName)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_ResBus) AndAlso Not fieldMap.ContainsKey("RESBUS")) Then
                        fieldMap.Add("RESBUS", iof.US_ResBus)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_Walk) AndAlso Not fieldMap.ContainsKey("WALK")) Then
                        fieldMap.Add("WALK", iof.US_Walk)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_ZipPlus4) AndAlso Not fieldMap.ContainsKey("ZIP_4")) Then
                        fieldMap.Add("ZIP_4", iof.US_ZipPlus4)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.CA_Weight_g) AndAlso Not fieldMap.ContainsKey("CA_WEIGHT_G")) Then
                        fieldMap.Add("CA_WEIGHT_G", iof.CA_Weight_g)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.CA_Thickness_mm) AndAlso Not fieldMap.ContainsKey("CA_THICKNESS_MM")) Then
                        fieldMap.Add("CA_THICKNESS_MM", iof.CA_Thickness_mm)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_Weight_Oz) AndAlso Not fieldMap.ContainsKey("US_WEIGHT_OZ")) Then
                        fieldMap.Add("US_WEIGHT_OZ", iof.US_Weight_Oz)
                    End If
                    If (Not String.IsNullOrWhiteSpace(iof.US_Thickness_In) AndAlso Not fieldMap.ContainsKey("US_THICKNESS_IN")) Then
                        fieldMap.Add("US_THICKNESS_IN", iof.US_Thickness_In)
                    End If
                    ' Combined city fields are collected separately, again keeping the first
                    ' non-blank value, because they do not map one-to-one onto a single internal
                    ' column.
                    If (iof.IsOneFieldCityProv()) Then
                        If (Not String.IsNullOrWhiteSpace(iof.cityProvinceColumn) AndAlso String.IsNullOrWhiteSpace(cityProv)) Then
                            cityProv = iof.cityProvinceColumn
                        End If
                        If (Not String.IsNullOrWhiteSpace(iof.cityStateColumn) AndAlso String.IsNullOrWhiteSpace(cityState)) Then
                            cityState = iof.cityStateColumn
                        End If
                    End If
                    If (iof.IsOneFieldCityProvPC()) Then
                        If (Not String.IsNullOrWhiteSpace(iof.cityProvincePcColumn) AndAlso String.IsNullOrWhiteSpace(cityProvPc)) Then
                            cityProvPc = iof.cityProvincePcColumn
                        End If
                        If (Not String.IsNullOrWhiteSpace(iof.cityStateZipColumn) AndAlso String.IsNullOrWhiteSpace(cityStateZip)) Then
                            cityStateZip = iof.cityStateZipColumn
                        End If
                    End If

                Next

                If (String.IsNullOrWhiteSpace(cityProvPc) OrElse fieldMap.ContainsKey("CITY") OrElse fieldMap.ContainsKey("PROV") OrElse fieldMap.ContainsKey("PC")) Then
                    If (Not String.IsNullOrWhiteSpace(cityProv)) Then
                        If (Not fieldMap.ContainsKey("CITY") AndAlso Not fieldMap.ContainsKey("PROV") AndAlso Not fieldMap.ContainsKey("PC")) Then
                        End If
                    End If

                End If
                If (String.IsNullOrWhiteSpace(cityStateZip) OrElse fieldMap.ContainsKey("CITY") OrElse fieldMap.ContainsKey("STATE") OrElse fieldMap.ContainsKey("ZIP")) Then
                    If (Not String.IsNullOrWhiteSpace(cityState)) Then
                        If (Not fieldMap.ContainsKey("CITY") AndAlso Not fieldMap.ContainsKey("STATE") AndAlso Not fieldMap.ContainsKey("ZIP")) Then
                        End If
                    End If

                End If
            End If
            'Add the flag fields to the select portion of the SQL statement if the viewOption is checked
            If Not exportOptions.exportChooseExport Then
                ' Walks every column of the source recordset and decides whether it goes to the
                ' output. A column can match several category tests, and isSelected ensures it is
                ' added only once, by the first enabled category. hasCMACA marks any column that
                ' belongs to a known category, whether or not it was selected.
                currentSection = "Choosing export fields"

                For i = 0 To exportrs.Fields.Count - 1 ' add any fields they selected in the viewing export box
                    fieldName = exportrs.Fields(i).Name
                    isSelected = False
                    hasCMACA = False

                    ' BuildSelections writes the current column's SELECT expression and output
                    ' name into selectFirstPartField and viewByFields, applying any rename from
                    ' fieldMap.
                    If IsFieldSelectedExtraControl(fieldName, exportOptions.exportExtraControlFieldsList) Then
                        hasCMACA = True
                        If exportOptions.exportExtraControlFields Then
                            isSelected = True
                            BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                        End If
                    End If
                    ' Some category tests only set hasCMACA. Columns that match them are never
                    ' added by the include-all option and appear only if another category selects
                    ' them.
                    If IsFieldiAddressControlColumnUS(fieldName) Then
                        hasCMACA = True
                    End If
                    If IsFieldiAddressInternal(fieldName) Then
                        hasCMACA = True
                        If exportOptions.exportiAddressInternal Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If
                    If IsFieldCorrected(fieldName) Then
                        hasCMACA = True
                        If exportOptions.exportAddCorrectionFields Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If

                    If IsFieldiAddressOrig(fieldName) Then
                        hasCMACA = True
                        If exportOptions.exportAddOriginal Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If
                    If IsFieldStatusComment(fieldName) Then
                        hasCMACA = True
                        If exportOptions.exportAddStatus Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If
                    ' Address columns are added whenever no earlier category took them, with no
                    ' export option to switch them off.
                    If IsFieldAddress(fieldName) Then
                        If Not isSelected Then
                            hasCMACA = True    'this one is kind of wierd, just get the address if they include CMACA
                            isSelected = True
                            BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                        End If
                    End If
                    ' Sort-result columns are selected only for the country mode that is active.
                    ' In the other mode they are only marked, which keeps them out of include-all.
                    If IsFieldiAddressSortCan(fieldName, isMachineable(ImpFile.CASortOptions.sortType)) Then
                        hasCMACA = True
                        If ImpFile.currentCountryMode = "CA_DB" And Not isSelected Then
                            isSelected = True
                            BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                        End If
                    End If
                    If IsFieldiAddressSortUS(fieldName) Then
                        hasCMACA = True
                        If ImpFile.currentCountryMode = "US_DB" And Not isSelected Then
                            isSelected = True
                            BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                        End If
                    End If

                    If IsFieldComponent(fieldName) Then
                        hasCMACA = True
                        If exportOptions.exportAddAddressComponents Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If
                    ' The NCOA, CMA, move-update and geocode categories depend on flags in ImpFile
                    ' that record whether those results exist, not on export options.
                    If IsFieldiAddressNCOACA(fieldName) Then
                        hasCMACA = True
                        If ImpFile.hasNCOA Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If
                    If IsFieldiAddressCMACA(fieldName) Then
                        hasCMACA = True
                        If ImpFile.hasCMA Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If

                    If IsFieldiAddressMoveUpdate(fieldName) Then
                        hasCMACA = True
                        If ImpFile.hasMUExtra Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If

                    If IsFieldGeoCode(fieldName) Then
                        hasCMACA = True
                        If ImpFile.hasGeoCode Then
                            If Not isSelected Then
                                isSelected = True
                                BuildSelections(selectFirstPartField, viewByFields, fieldMap, fieldName)
                            End If
                        End If
                    End If
                    If IsFieldiAddress(fieldName, isMachineable(ImpFile.CASortOptions.sortType)) Then
                        hasCMACA = True
                    End If
                    ' Include-all picks up only the columns that matched no category test.
                    ' Categorised columns whose option was off stay excluded.
                    If exportOptions.exportIncludeAllFields Then
                        If Not isSelected Then
                            If Not hasCMACA Then   'if they have cmaca fields and they havent specified cmaca service than
                                isSelected = True
                                If exportOptions.exportFileType = "DBase III" OrElse exportOptions.exportFileType = "DBase IV" OrElse exportOptions.exportFileType = "DBase V" Then
                                    ' dBase field names cannot hold parentheses, so they are
                                    ' aliased with underscores. For example, Phone(Home) gives
                                    ' "[Phone(Home)] as [Phone_Home_] " for both the SELECT and
                                    ' the output name.
                                    If InStr(fieldName, "(") > 0 Or InStr(fieldName, ")") > 0 Then     'dbase can't have parens in fields

                                        tempString = ReplaceString(fieldName, "(", "_")
                                        tempString = "[" & ReplaceString(tempString, ")", "_") & "]"
                                        selectFirstPartField = "[" & fieldName & "] as " & tempString & " "
                                        viewByFields = "[" & fieldName & "] as " & tempString & " "
                                    ElseIf exportOptions.exportFileType = "Excel 97" OrElse exportOptions.exportFileType = "Excel 2007" OrElse exportOptions.exportFileType = "Excel 2007 (XLSB)" OrElse exportOptions.exportFileType = "Excel 2007 (XLSX)" Then
                                        Dim addString = "[" & fieldName.Replace("(", "_").Replace(")", "_").Replace("#", "_").Replace(":", "_") & "]"
                                        viewByFields = addString
                                        selectFirstPartField = "[" & fieldName & "] as " & addString
                                    Else
                                        selectFirstPartField = "[" & fieldName & "]"
                                        viewByFields = "[" & fieldName & "]"
                                    End If

                                Else
                                    viewByFields = "[" & fieldName & "]"
                                    selectFirstPartField = "[" & fieldName & "]"
                                End If
                            End If
                        End If
                    End If
                    ' Sort numbers can be zero-padded as text. newlen is the digit count of the
                    ' record count, so 12,345 records give 5 and a list order of 42 becomes
                    ' "00042". The aliased name ends in an underscore and is also stored in
                    ' viewByFields, so the INSERT column lists match.
                    If IsFieldDBaseZeros(viewByFields.ToUpper) And isSelected Then

                        If exportOptions.exportLeadingZeros Then

                            newlen = DBADO.RecordCount(exportrs, exportDB).ToString().Trim().Length
                            If viewByFields.ToUpper.Equals("LISTORDER") OrElse viewByFields.ToUpper.Equals("[LISTORDER]") Then
                                viewByFields = "LISTORDER_"
                                selectFirstPartField = "right('000000000000' & LISTORDER," & newlen & ") as LISTORDER_ "
                            ElseIf viewByFields.ToUpper.Equals("BUNDLENUM") OrElse viewByFields.ToUpper.Equals("[BUNDLENUM]") Then
                                viewByFields = "BundleNum_"
                                selectFirstPartField = "right('000000000000' & BUNDLENUM," & newlen & ") as BundleNum_ "
                            ElseIf viewByFields.ToUpper.Equals("TRAY_NUM") OrElse viewByFields.ToUpper.Equals("[TRAY_NUM]") Then
                                viewByFields = "Tray_Num_"
                                selectFirstPartField = "right('000000000000' & TRAY_NUM," & newlen & ") as Tray_Num_ "
                            End If
                        Else
                            viewByFields = viewByFields
                            selectFirstPartField = selectFirstPartField
                        End If

                    End If
                    ' The ID column is added when original order is requested, even if no category
                    ' selected it, so the ORDER BY on it can run.
                    If fieldName.ToUpper.Equals("IADDRESSID") AndAlso Not isSelected AndAlso exportOptions.exportOriginalOrder Then
                        isSelected = True
                        selectFirstPartField = "[" & fieldName & "]"
                        viewByFields = "[" & fieldName & "]"
                    End If

                    ' Every list entry is written with a leading ", ". The extra leading comma is
                    ' removed after the loop.
                    If isSelected Then
                        orderByFields = orderByFields & ", " & viewByFields
                        selectFields = selectFields & ", " & selectFirstPartField
                    End If

                Next

            End If

            ' A user-chosen field list is used unchanged for both lists. Only the first of
            ' ListOrder, BundleNum and Tray_Num found, checked in that order, is rewritten for
            ' zero padding. The Replace calls ignore case but only match the bracketed form.
            If exportOptions.exportChooseExport Then
                orderByFields = exportOptions.exportSpecifiedFields
                selectFields = exportOptions.exportSpecifiedFields

                If exportOptions.exportLeadingZeros Then
                    newlen = DBADO.RecordCount(exportrs, exportDB).ToString().Trim().Length
                    If orderByFields.ToUpper.Contains("LISTORDER") Then
                        orderByFields = Replace(orderByFields, "[ListOrder]", "[ListOrder_]", 1, -1, CompareMethod.Text)
                        selectFields = Replace(selectFields, "[ListOrder]", "right('000000000000' & ListOrder," & newlen & ") as ListOrder_ ", 1, -1, CompareMethod.Text)
                    ElseIf orderByFields.ToUpper.Contains("BUNDLENUM") Then
                        orderByFields = Replace(orderByFields, "[BundleNum]", "[BundleNum_]", 1, -1, CompareMethod.Text)
                        selectFields = Replace(selectFields, "[BundleNum]", "right('000000000000' & BundleNum," & newlen & ") as BundleNum_ ", 1, -1, CompareMethod.Text)
                    ElseIf orderByFields.ToUpper.Contains("TRAY_NUM") Then
                        orderByFields = Replace(orderByFields, "[Tray_Num]", "[Tray_Num_]", 1, -1, CompareMethod.Text)
                        selectFields = Replace(selectFields, "[Tray_Num]", "right('000000000000' & Tray_Num," & newlen & ") as Tray_Num_ ", 1, -1, CompareMethod.Text)
                    End If
                End If
            Else
                ' Mid(…,2) drops the leading comma and leaves a leading space, which the SQL
                ' ignores.
                orderByFields = Mid(orderByFields, 2)
                selectFields = Mid(selectFields, 2)    'get rid of extra comma
            End If

            ' An empty field list would produce invalid SQL, so the export stops with a fatal
            ' message.
            If String.IsNullOrWhiteSpace(orderByFields) Then
                IAddressMessage(Lt("Export aborted: no output fields were selected."), MessageType.mtFatal)
                Return "FAILURE"
            End If

            If Not typeAutomate.Automation_ON Then
                Dim IsDbase As Boolean = (exportOptions.exportFileType = "DBase III") OrElse (exportOptions.exportFileType = "DBase IV") OrElse (exportOptions.exportFileType = "DBase V")
                ' Repeated columns are removed from both lists so the SELECT INTO does not fail on
                ' duplicate output names. For dBase, names that collide after truncation to 10
                ' characters are renamed. This step is skipped under automation.
                selectFields = ClearDupes(selectFields, True, IsDbase)    'clear all dupes before we try to add to Db
                orderByFields = ClearDupes(orderByFields, False, IsDbase)        'does not effect rest of iaddress
            End If

            currentSection = "Setting order by"
            'Find out how we want to sort the data
            'does the "sort by" field exist?

            If (ImpFile.currentCountryMode = "CA_DB") Then
                ' CA ordering is chosen by the first matching option, from duplicates down to the
                ' default of list order then ID. The chosen text includes the ORDER BY keyword.
                If exportOptions.exportAsDuplicates Then
                    orderBy = " ORDER BY [DUPES], [ISDUPE] desc, [IADDRESSID]"
                ElseIf exportOptions.exportOriginalOrder Then
                    orderBy = " ORDER BY [IADDRESSID]"
                ElseIf exportOptions.exportReverseSortOrder Then
                    orderBy = " ORDER BY [LISTORDER] desc, [IADDRESSID] desc"
                ElseIf exportOptions.exportBundleReverseOrder Then
                    orderBy = " ORDER BY [PALLET] asc, [BAG] asc, [BUN] asc, [LISTORDER] desc"
                ElseIf exportOptions.exportOnlySortedRecords OrElse exportOptions.exportUnsortedAtEnd Then
                    ' In Access SQL, "is null" gives -1 for true and 0 for false. Sorting it DESC
                    ' puts sorted rows (0) first and records with no list order (-1) last, each
                    ' group in list order.
                    orderBy = " ORDER BY [LISTORDER] is null DESC, [LISTORDER]"
                ElseIf exportOptions.exportFileType = "Excel 97" OrElse exportOptions.exportFileType = "Excel 2007" OrElse exportOptions.exportFileType = "Excel 2007 (XLSX)" OrElse exportOptions.exportFileType = "Excel 2007 (XLSB)" Then 'excel doesn't like how it sent the sort
                    If selectFields.ToUpper.Contains("LISTORDER") AndAlso selectFields.ToUpper.Contains("IADDRESSID") Then
                        orderBy = "ORDER BY [LISTORDER], [IADDRESSID]"
                    ElseIf selectFields.ToUpper.Contains("LISTORDER") Then
                        orderBy = "ORDER BY [LISTORDER]"
                    ElseIf selectFields.ToUpper.Contains("IADDRESSID") Then
                        orderBy = " ORDER BY [IADDRESSID]"
                    End If

                Else
                    orderBy = "ORDER BY [LISTORDER], [IADDRESSID]"
                End If
            ElseIf (ImpFile.currentCountryMode = "US_DB") Then
                ' US ordering is built as a bare column list, again choosing the first matching
                ' option, and " Order By " is added at the end. Country modes other than CA and US
                ' leave orderBy empty.
                orderBy = ""
                If (exportOptions.exportAsDuplicates) Then
                    orderBy = orderBy & "[dupes], [isdupe] desc, [iaddressid]"
                ElseIf (exportOptions.exportOriginalOrder) Then
                    orderBy = orderBy & "[iAddressID]"
                ElseIf (exportOptions.exportReverseSortOrder) Then
                    orderBy = orderBy & "[listorder] desc, [iAddressID] desc"
                ElseIf (exportOptions.exportBundleReverseOrder) Then
                    orderBy = orderBy & "[listorder] desc, [iAddressID]"
                ElseIf (exportOptions.ExportCertificationExport) Then
                    orderBy = orderBy & "[Lorder] "   'sort by the flag field built in the .  .  .
                ElseIf (exportOptions.US_Force_Tray_Order) Then
                    orderBy = orderBy & "[PALLET], [TRAY_NUM], [BundleNum], [listOrder], [iAddressID]"
                ElseIf exportOptions.exportFileType = "Excel 97" OrElse exportOptions.exportFileType = "Excel 2007" OrElse exportOptions.exportFileType = "Excel 2007 (XLSX)" OrElse exportOptions.exportFileType = "Excel 2007 (XLSB)" Then
                    If selectFields.ToUpper.Contains("LISTORDER") AndAlso selectFields.ToUpper.Contains("IADDRESSID") Then
                        orderBy = "[LISTORDER], [IADDRESSID]"
                    ElseIf selectFields.ToUpper.Contains("LISTORDER") Then
                        orderBy = "[LISTORDER]"
                    ElseIf selectFields.ToUpper.Contains("IADDRESSID") Then
                        orderBy = "[IADDRESSID]"
                    End If
                Else
                    orderBy = orderBy & "[listorder], [iAddressID]"
                End If
                orderBy = " Order By " & orderBy

            End If

            currentSection = "Setting export formats"

            'Set the static text
            TextRet = ""
            ' exportTable and auditTable are the targets of SELECT INTO. The bracket prefix names
            ' an external database or ISAM driver and folder. The table name follows.
            If exportOptions.exportFileType = "MS Access ACCDB" Then
                If exportOptions.AddAccessTable <> "" Then
                    exportTable = "[" & exportOptions.exportFile & "]." & exportOptions.AddAccessTable
                Else
                    exportTable = "[" & exportOptions.exportFile & "].addlist"
                End If
                If exportOptions.ExportAuditLog Then
                    auditTable = "[" & exportOptions.exportFile & "].audit"
                End If
            ElseIf exportOptions.exportFileType = "Access 2000" Or exportOptions.exportFileType = "Access 97" Then
                currentSection = "Setting export format Access"
                If exportOptions.AddAccessTable <> "" Then
                    exportTable = "[;database=" & exportOptions.exportFile & "]." & exportOptions.AddAccessTable
                Else
                    exportTable = "[;database=" & exportOptions.exportFile & "].addlist"
                End If
                If exportOptions.ExportAuditLog Then
                    auditTable = "[;database=" & exportOptions.exportFile & "].audit"
                End If
            ElseIf exportOptions.exportFileType = "DBase III" Then
                currentSection = "Setting export format DBase III"
                ' An existing dBase file is deleted first because SELECT INTO creates the table as
                ' a new file. The folder is the database, and the file name without extension is
                ' the table.
                If File.Exists(exportOptions.exportFile) Then File.Delete(exportOptions.exportFile)
                exportTable = "[dBase III;database=" & StripFileName(exportOptions.exportFile) & "].[" & StripExtension(StripPathName(exportOptions.exportFile)) & "]"
                If exportOptions.ExportAuditLog Then
                    auditTable = "[dBase III;database=" & StripFileName(exportOptions.exportFile) & "].[" & StripExtension(StripPathName(exportOptions.exportFile)) & "Audit]"
                End If
            ElseIf exportOptions.exportFileType = "DBase IV" Then
                currentSection = "Setting export format DBase IV"
                If File.Exists(exportOptions.exportFile) Then File.Delete(exportOptions.exportFile)
                exportTable = "[dBASE IV;database=" & StripFileName(exportOptions.exportFile) & "].[" & StripExtension(StripPathName(exportOptions.exportFile)) & "]"
                If exportOptions.ExportAuditLog Then
                    auditTable = "[dBASE IV;database=" & StripFileName(exportOptions.exportFile) & "].[" & StripExtension(StripPathName(exportOptions.exportFile)) & "Audit]"
                End If
            ElseIf exportOptions.exportFileType = "DBase V" Then
                currentSection = "Setting export format DBase V"
                If File.Exists(exportOptions.exportFile) Then File.Delete(exportOptions.exportFile)
                exportTable = "[dBASE 5.0;database=" & StripFileName(exportOptions.exportFile) & "].[" & StripExtension(StripPathName(exportOptions.exportFile)) & "]"
                If exportOptions.ExportAuditLog Then
                    auditTable = "[dBASE 5.0;database=" & StripFileName(exportOptions.exportFile) & "].[" & StripExtension(StripPathName(exportOptions.exportFile)) & "Audit]"
                End If
            ElseIf exportOptions.exportFileType = "Excel 97" Then
                currentSection = "Setting export format Excel 97"
                ' ImpFile.recordcount is checked against each Excel format's row limit before
                ' anything is written.
                If ImpFile.recordcount > 65535 Then
                    MsgBox(Lt("Excel 97 only supports 65,535 records or less"), MsgBoxStyle.OkOnly, "iAddress™")
                    Return "FAILURE"
                End If
                exportTable = "[Excel 8.0;DATABASE=" & exportOptions.exportFile & "].[addlist] "
                auditTable = "[Excel 8.0;DATABASE=" & exportOptions.exportFile & "].[audit] "
            ElseIf exportOptions.exportFileType = "Excel 2007" OrElse exportOptions.exportFileType = "Excel 2007 (XLSB)" Then
                currentSection = "Setting export format Excel 2007"
                If ImpFile.recordcount > 1048576 Then
                    MsgBox(Lt("Excel 2007 only supports 1,048,576 records or less"), MsgBoxStyle.OkOnly, "iAddress™")
                    Return "FAILURE"
                End If
                ' Excel 2007 output uses the IN "file" "Excel 12.0;" form. The audit goes to a
                ' sibling workbook whose name adds Audit before the extension, so C:\out\list.xlsx
                ' gives C:\out\listAudit.xlsx.
                exportTable = "[addlist] In " & Chr(34) & exportOptions.exportFile & Chr(34) & " " & Chr(34) & "Excel 12.0;" & Chr(34) & ""
                Dim excelAudit = Path.GetDirectoryName(exportOptions.exportFile) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(exportOptions.exportFile) & "Audit" & Path.GetExtension(exportOptions.exportFile)
                If File.Exists(excelAudit) Then File.Delete(excelAudit)   ' zap existing file as excel won't drop previous existing table.
                auditTable = "[audit] In " & Chr(34) & excelAudit & Chr(34).ToString & " " & Chr(34) & "Excel 12.0;" & Chr(34) & ""

                ' This statement is built here but replaced in the Excel branch near the end
                ' before anything is run.
                selectFirstPart = "Select " & selectFields & " INTO " & exportTable & " FROM " & exportOptions.exportTable + " " + whereClause + orderBy    'this is for excel

            ElseIf exportOptions.exportFileType = "Excel 2007 (XLSX)" Then
                currentSection = "Setting export format Excel 2007 xml"
                If ImpFile.recordcount > 1048576 Then
                    MsgBox(Lt("Excel 2007 xml only supports 1,048,576 records or less"), MsgBoxStyle.OkOnly, "iAddress™")
                    Return "FAILURE"
                End If
                exportTable = "[addlist] In " & Chr(34) & exportOptions.exportFile & Chr(34) & " " & Chr(34) & "Excel 12.0 xml;" & Chr(34) & ""
                Dim excelAudit = Path.GetDirectoryName(exportOptions.exportFile) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(exportOptions.exportFile) & "Audit" & Path.GetExtension(exportOptions.exportFile)
                If File.Exists(excelAudit) Then File.Delete(excelAudit)   ' zap existing file as excel won't drop previous existing table.
                auditTable = "[audit] In " & Chr(34) & excelAudit & Chr(34).ToString & " " & Chr(34) & "Excel 12.0 xml;" & Chr(34) & ""

                selectFirstPart = "Select " & selectFields & " INTO " & exportTable & " FROM " & exportOptions.exportTable + " " + whereClause + orderBy    'this is for excel
            ElseIf exportOptions.exportFileType = "Tab Delimited" Or exportOptions.exportFileType = "Comma Delimited" Or exportOptions.exportFileType = "Specify Delimiter" Then
                currentSection = "Setting export format Text " & exportOptions.exportFileType
                ' The column-header flag applies only to the first write. It is cleared after the
                ' main rows so appended sections add no second header.
                allPresent = exportOptions.exportColumnHeader


                If exportOptions.exportFileType = "Tab Delimited" Then
                    TextRet = vbTab
                ElseIf exportOptions.exportFileType = "Comma Delimited" Then
                    TextRet = ","
                ElseIf exportOptions.exportFileType = "Specify Delimiter" Then
                    ' A delimiter of Chr(1) is passed on as Chr(0). Any other chosen character is
                    ' used as given.
                    TextRet = If(exportOptions.exportSpecifyDelimiter = Chr(1), Chr(0), exportOptions.exportSpecifyDelimiter).ToString()
                End If

                'The select statement
                currentSection = "Text delimited export, regular"
                selectFirstPart = "Select " & selectFields & " FROM " & exportOptions.exportTable + " " + whereClause + orderBy    'this one is for tabbed, etc.  Basically anything that doesn't give you any formatting
                ' The main rows are written with append False, so the file is created or
                ' overwritten. The purged sections after it pass True and are added to the same
                ' file in the order CMA, CDL, then nixies.
                ExportDelimited(exportOptions.exportFile, selectFirstPart, False, exportDB, TextRet, allPresent, exportOptions.exportSurroundWithQuotes, exportOptions.exportCharacterSet)    'export all the non-purge rows and write the column headers
                currentSection = "Text delimited export, regular success"
                allPresent = False   'never write the column header again
                currentSection = "Text delimited export, audit log Check"
                If exportOptions.ExportAuditLog Then
                    currentSection = "Text delimited export, audit log"
                    ' The audit table goes to its own text file next to the export, with Audit
                    ' added to the base name.
                    ExportDelimited(StripFileName(exportOptions.exportFile) & "\" & StripExtension(StripPathName(exportOptions.exportFile)) & "Audit" & StripButExtension(StripPathName(exportOptions.exportFile)), "Select * from audit", False, exportDB, TextRet, allPresent, exportOptions.exportSurroundWithQuotes, exportOptions.exportCharacterSet)
                End If
                currentSection = "Text delimited export, purged DNM check"
                If exportOptions.ExportPurgedCMA Then
                    If exportDB.DoesTableExist("purgedCMA") Then
                        currentSection = "Text delimited export, purged DNM"
                        ' Purged CMA rows use OrigWhereClause through GetCMAWhere, so sorted-only
                        ' mode picks rows without a list order here.
                        selectFirstPart = "Select " & selectFields & " FROM purgedCMA " + GetCMAWhere(OrigWhereClause) + orderBy  'adds purged cmas after all the non-purged ones
                        ExportDelimited(exportOptions.exportFile, selectFirstPart, True, exportDB, TextRet, allPresent, exportOptions.exportSurroundWithQuotes, exportOptions.exportCharacterSet)

                    End If
                End If
                currentSection = "Text delimited export, purged CDL check"
                If exportOptions.ExportPurgedCDL Then
                    If exportDB.DoesTableExist("purgedCDL") Then
                        currentSection = "Text delimited export, purged CDL"
                        selectFirstPart = "Select " & selectFields & " FROM purgedCDL " + GetCDLWhere(OrigWhereClause) + orderBy
                        ExportDelimited(exportOptions.exportFile, selectFirstPart, True, exportDB, TextRet, allPresent, exportOptions.exportSurroundWithQuotes, exportOptions.exportCharacterSet)
                    End If

                End If
                currentSection = "Text delimited export, purged nixies check"
                ' Purged nixie rows are appended with no filter, only the sort.
                If exportOptions.ExportPurgedNixie Then   'we don't need tocheck the whereclause for these two because they are deleted from the list
                    If exportDB.DoesTableExist("purgedNixies") Then
                        currentSection = "Text delimited export, purged nixies"
                        selectFirstPart = "Select " & selectFields & " FROM purgedNixies " + orderBy
                        ExportDelimited(exportOptions.exportFile, selectFirstPart, True, exportDB, TextRet, allPresent, exportOptions.exportSurroundWithQuotes, exportOptions.exportCharacterSet)
                    End If
                End If
                TextDelimitedExport = True
            ElseIf exportOptions.exportFileType = "Fixed Length" Then
                ' The certification export reads certExportTable with the current sort and returns
                ' at once. The shared code below does not run for it.
                If exportOptions.ExportCertificationExport Then  'special case of fixed length, we don't need to ask the user
                    currentSection = "Certification export"
                    Using fld = New FormFixedLengthExport2()
                        fld.certExport = True
                        fld.ShowExport("Select * from certExportTable " & orderBy, exportOptions.exportFile, False, exportDB, False, fixedLengthExportTemplate)
                        If fld.cancelled Then
                            Return "FAILURE"    'no error message, its an auto-cancel
                        End If
                    End Using
                    Return "SUCCESS"
                Else
                    Using fld = New FormFixedLengthExport2()
                        currentSection = "Text fixed length export, regular"
                        ' The inner query applies filter and sort, and the outer one picks the
                        ' output columns. The dialog in FormFixedLengthExport2 gets the SQL and
                        ' writes the file.
                        selectFirstPart = "Select " & selectFields & " FROM (Select * FROM " + exportOptions.exportTable + " " + whereClause + orderBy + ")"         'don't nec. need an "as table" don't seem to need it...don't delete
                        Dim success As Boolean = fld.ShowExport(selectFirstPart, exportOptions.exportFile, False, exportDB, False, fixedLengthExportTemplate)   'show the options dialog
                        ' The audit file is written before the main dialog's result is checked, so
                        ' it is produced even when the user cancels that dialog.
                        If exportOptions.ExportAuditLog Then 'this one also won't have an export statement after it.
                            fld.ShowExport("Select * from audit", StripFileName(exportOptions.exportFile) & "\" & StripExtension(StripPathName(exportOptions.exportFile)) & "Audit" & StripButExtension(StripPathName(exportOptions.exportFile)), False, exportDB, False, fixedLengthExportTemplate)
                        End If
                        ' A False result is treated as a user cancel and returns the empty string
                        ' without a message.
                        If Not success Then    'success is true if they successfully "ok" the last choosing dialog box.  If they hit cancel on the last export this is not true.
                            Return String.Empty    'no error message, its an auto-cancel 
                        End If
                        If exportOptions.ExportPurgedCMA Then
                            If exportDB.DoesTableExist("purgedCMA") Then
                                currentSection = "Text fixed length export, purged DNM"
                                selectFirstPart = "Select " & selectFields & " FROM purgedCMA " + GetCMAWhere(OrigWhereClause) + orderBy  'adds purged cmas after all the non-purged ones
                                fld.ShowExport(selectFirstPart, exportOptions.exportFile, True, exportDB, False, fixedLengthExportTemplate)
                            End If
                        End If
                        If exportOptions.ExportPurgedCDL Then
                            If exportDB.DoesTableExist("purgedCDL") Then
                                currentSection = "Text fixed length export, purged CDL"
                                selectFirstPart = "Select " & selectFields & " FROM purgedCDL " + GetCDLWhere(OrigWhereClause) + orderBy
                                fld.ShowExport(selectFirstPart, exportOptions.exportFile, True, exportDB, False, fixedLengthExportTemplate)
                            End If
                        End If
                        If exportOptions.ExportPurgedNixie Then
                            If exportDB.DoesTableExist("purgedNixies") Then
                                currentSection = "Text fixed length export, purged nixies"
                                selectFirstPart = "Select " & selectFields & " FROM purgedNixies " + orderBy
                                fld.ShowExport(selectFirstPart, exportOptions.exportFile, True, exportDB, False, fixedLengthExportTemplate)
                            End If
                        End If
                        ' Marks the output as text so the database-style execution below is
                        ' skipped and only the header setting is stored.
                        TextDelimitedExport = True
                        If fld.cancelled Then Return "FAILURE"
                    End Using

                End If
            End If 'if accdb
            ' Excel targets are written by one SELECT INTO. The purged tables are joined in with
            ' UNION inside the derived table. UNION also removes rows that are identical across
            ' the parts.
            If exportOptions.exportFileType = "Excel 97" OrElse exportOptions.exportFileType = "Excel 2007" OrElse exportOptions.exportFileType = "Excel 2007 (XLSX)" OrElse exportOptions.exportFileType = "Excel 2007 (XLSB)" Then

                ' Under automation in US mode, the inner SELECT turns "STATE AS PROV" back into
                ' STATE, while the outer SELECT keeps the full expressions.
                If (typeAutomate.Automation_ON) AndAlso (ImpFile.currentCountryMode = "US_DB") Then
                    selectFirstPart = "Select " & selectFields & " INTO " & exportTable & " FROM (Select " & selectFields.Replace("STATE AS PROV", "STATE") & " FROM [" & exportOptions.exportTable & "] " + whereClause
                Else
                    selectFirstPart = "Select " & selectFields & " INTO " & exportTable & " FROM (Select " & selectFields & " FROM [" & exportOptions.exportTable & "] " + whereClause
                End If
                tmpo = ""
                If exportOptions.ExportPurgedNixie Then
                    If exportDB.DoesTableExist("purgedNixies") Then
                        tmpo = " UNION Select " & selectFields & " FROM purgedNixies "
                    End If
                End If
                If exportOptions.ExportPurgedCMA Then
                    If exportDB.DoesTableExist("purgedCMA") Then
                        tmpo = tmpo & " UNION Select " & selectFields & " FROM purgedCMA " + OrigWhereClause
                    End If
                End If
                If exportOptions.ExportPurgedCDL Then
                    If exportDB.DoesTableExist("purgedCDL") Then
                        tmpo = tmpo & " UNION Select " & selectFields & " FROM purgedCDL "
                    End If
                End If
                ' With UNION parts, the sort is placed after the closing parenthesis. Without
                ' them, it stays inside the derived table.
                If Not String.IsNullOrWhiteSpace(tmpo) Then
                    selectFirstPart = selectFirstPart & tmpo & " ) " + orderBy
                Else
                    selectFirstPart = selectFirstPart & orderBy & ")"
                End If

                ' The caller's recordset and connection are closed and set to Nothing through the
                ' ByRef parameters. The work database is then reopened and the Excel statement
                ' runs on that new connection.
                If exportrs IsNot Nothing Then
                    exportrs.Close()
                    exportrs = Nothing
                End If
                If exportDB IsNot Nothing Then
                    exportDB.Close()
                    exportDB = Nothing
                End If
                exportDB = DBADO.OpenDatabase(ImpFile.WorkName, DBADO.DatabaseTypeEnum.Accdb, False, "", DBADO.OpenTypeEnum.STRICT)
                exportDB.Execute(selectFirstPart)
                If exportOptions.ExportAuditLog Then 'this one also won't have an export statement after it.
                    currentSection = "Non-Text export execute, audit log"
                    ' The audit table is copied with every column into the audit workbook.
                    selectFirstPart = "Select * INTO " & auditTable & " FROM (SELECT * FROM [" & exportOptions.ExportAuditTable & "])"
                    exportDB.Execute(selectFirstPart)
                End If

            ElseIf Not TextDelimitedExport Then
                'For other than Text files there is only one statement that writes all the data
                currentSection = "Non-Text export execute, regular"
                ' For Access and dBase targets, one SELECT INTO creates the output table from the
                ' filtered, sorted source. Purged rows are then added with INSERT INTO, using
                ' orderByFields as the target column list so the aliases line up.
                selectFirstPart = "Select " & selectFields & " INTO " & exportTable & " FROM (Select * FROM " + exportOptions.exportTable + " " + whereClause + orderBy + ")"
                exportDB.Execute(selectFirstPart)
                If exportOptions.ExportPurgedCMA Then
                    If exportDB.DoesTableExist("purgedCMA") Then
                        currentSection = "Non-Text export execute, purged DNM"
                        selectFirstPart = "INSERT INTO " & exportTable & " (" & orderByFields & ") Select " & selectFields & " FROM purgedCMA " + GetCMAWhere(OrigWhereClause) + orderBy  'adds purged cmas after all the non-purged ones
                        exportDB.Execute(selectFirstPart)
                    End If
                End If
                If exportOptions.ExportPurgedNixie Then
                    If exportDB.DoesTableExist("purgedNixies") Then
                        currentSection = "Non-Text export execute, purged nixies"
                        ' Purged nixies and CDL rows are inserted without a filter here, unlike
                        ' CMA rows.
                        selectFirstPart = "INSERT INTO " & exportTable & " (" & orderByFields & ") Select " & selectFields & " FROM purgedNixies " + orderBy
                        exportDB.Execute(selectFirstPart)
                    End If
                End If
                If exportOptions.ExportPurgedCDL Then
                    If exportDB.DoesTableExist("purgedCDL") Then
                        currentSection = "Non-Text export execute, purged CDL"
                        selectFirstPart = "INSERT INTO " & exportTable & " (" & orderByFields & ") Select " & selectFields & " FROM purgedCDL " + orderBy
                        exportDB.Execute(selectFirstPart)

                    End If
                End If
                If exportOptions.ExportAuditLog Then 'this one also won't have an export statement after it.
                    currentSection = "Non-Text export execute, audit log"
                    ' Copies the audit table, named by the export options, into the target's audit
                    ' table.
                    selectFirstPart = "Select * INTO " & auditTable & " FROM " & exportOptions.ExportAuditTable
                    exportDB.Execute(selectFirstPart)
                End If
            Else
                ' Text exports only store whether a column header was written, as the string
                ' "True" or "False".
                If exportOptions.exportColumnHeader Then
                    SetLastExportColumnHeaders("True")
                Else
                    SetLastExportColumnHeaders("False")
                End If
            End If
            ' When the export was written to a temporary Excel path, the file is moved to the
            ' location the user entered.
            If exportOptions.FileTooLong Then
                Rename(exportOptions.TempXLS, exportOptions.exportFileOriginalLocationEntered)
            End If
            Return "SUCCESS"
        Catch ex As Exception
            ' The VB Err object holds the caught error here. Its description is added to the
            ' section marker for reporting, and its number selects a specific message.
            currentSection += " [" & Err.Description & "]"
            If Err.Number = 3437 Then
                MsgBox(Lt("The ") & exportOptions.exportFileType & Lt(" format does Not support files Of this size") & Environment.NewLine & Lt("Try a more modern file format"), MsgBoxStyle.OkOnly, "iAddress™")
                Return "FAILURE"
            ElseIf Err.Number = 53 Then
                MsgBox(Lt("That path does Not exist"), MsgBoxStyle.OkOnly, "iAddress™")
                Return "FAILURE"
            ElseIf exportOptions.exportFileType = "DBase III" Or exportOptions.exportFileType = "DBase IV" Or exportOptions.exportFileType = "DBase V" Then
                ' Any other dBase failure returns the string "3016" with no message. This value
                ' differs from "FAILURE".
                Return "3016"    'so it returns a simple message
            ElseIf Err.Number = 3011 And InStr(exportOptions.exportFileType, "DBase", CompareMethod.Text) <> 0 Then    'we get this error if we can't open file b/c it in use.  Sloppy code but should be OK
                Return 3016    'an existing dbase file is not closing when executing a consecutive export under automated
            ElseIf Err.Number = 3170 Then
                IAddressMessage(Err, MessageType.mtFatal, Lt("The selected export file type does Not have appropriate drivers available."), Lt("Invalid Installable ISAM"))
                Return "FAILURE"
            End If
            ' Errors without special handling are reported through GenericException with a fixed
            ' tag.
            GenericException(ex, "IADD:2169")
            Return "FAILURE"
        Finally
            ' Runs on every exit, early Returns inside Try included, so the last export type is
            ' always stored.
            SetLastExportType(exportOptions.exportFileType)
        End Try
    End Function

    ''' <summary>
    ''' Writes its results through the ByRef parameters. A mapped column becomes "[City] as
    ''' [CITYNAME]" in the SELECT, and its output name is the imported name. An unmapped column uses
    ''' its own bracketed name for both.
    ''' </summary>
    Private Sub BuildSelections(ByRef selectFields As String, ByRef orderFields As String, ByRef fieldNameMap As Dictionary(Of String, String), fieldName As String)
        If (fieldNameMap.ContainsKey(fieldName)) Then
            selectFields = "[" & fieldName & "]" & " as " & "[" & fieldNameMap(fieldName) & "]"
            orderFields = "[" & fieldNameMap(fieldName) & "]"
        Else
            selectFields = "[" & fieldName & "]"
            orderFields = "[" & fieldName & "]"
        End If

    End Sub


    ''' <summary>
    ''' Rewrites both filter strings for the duplicate choice dupeRet. The value 2 clears both, and
    ''' DoActualExport then ends with an empty result. The value 1001 keeps rows with IsDupe=True,
    ''' and 1002 keeps rows with a non-zero Dupes value. Any other value leaves both clauses
    ''' unchanged.
    ''' </summary>
    Public Sub GetDupesWhere(ByRef dupeRet As Short, ByRef WhereC As String, ByRef OWhereC As String)
        If dupeRet = 2 Then
            WhereC = String.Empty
            OWhereC = String.Empty
        ElseIf dupeRet = 1001 Then
            If Not String.IsNullOrWhiteSpace(WhereC) Then
                ' Mid(Trim(…),6) drops the word WHERE so the existing conditions can be wrapped.
                ' For example, " WHERE  Valid='V' " becomes "WHERE IsDupe=True AND (  Valid='V')".
                ' OWhereC is wrapped the same way only when it is non-blank.
                WhereC = "WHERE IsDupe=True AND (" & Mid(Trim(WhereC), 6) & ")"
                OWhereC = If(String.IsNullOrWhiteSpace(OWhereC), "WHERE IsDupe=True", "WHERE IsDupe=True" & " AND (" & Mid(Trim(OWhereC), 6) & ")")
            Else
                WhereC = "WHERE IsDupe=True"
                OWhereC = "WHERE IsDupe=True"
            End If
        ElseIf dupeRet = 1002 Then
            If Not String.IsNullOrWhiteSpace(WhereC) Then
                WhereC = "WHERE Dupes<>0 AND (" & Mid(Trim(WhereC), 6) & ")"
                OWhereC = If(String.IsNullOrWhiteSpace(OWhereC), "WHERE Dupes<>0 ", "WHERE Dupes<>0 AND (" & Mid(Trim(OWhereC), 6) & ")")
            Else
                WhereC = "WHERE Dupes<>0 "
                OWhereC = "WHERE Dupes<>0 "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Limits purged CMA rows to two DNM_CODES values and ANDs on any existing filter after
    ''' removing its WHERE word. The result is passed through Le before being returned.
    ''' </summary>
    Private Function GetCMAWhere(WhereC As String) As String
        If Not String.IsNullOrWhiteSpace(WhereC) Then
            GetCMAWhere = Le("WHERE (DNM_CODES='UC' OR DNM_CODES='AC') AND (" & Mid(Trim(WhereC), 6) & ")")
        Else
            GetCMAWhere = Le("WHERE (DNM_CODES='UC' OR DNM_CODES='AC')")
        End If
    End Function

    ''' <summary>
    ''' Same shape as GetCMAWhere, but tests MVUP_CODES for the purged CDL rows.
    ''' </summary>
    Private Function GetCDLWhere(ByRef WhereC As String) As String
        If Not String.IsNullOrWhiteSpace(WhereC) Then
            GetCDLWhere = Le("WHERE (MVUP_CODES='UD' OR MVUP_CODES='AD') AND (" & Mid(Trim(WhereC), 6) & ")")
        Else
            GetCDLWhere = Le("WHERE (MVUP_CODES='UD' OR MVUP_CODES='AD')")
        End If
    End Function
    ''' <summary>
    ''' Returns the comma list with repeated columns removed, joined by ", ". Row 0 of inArray keeps
    ''' each entry's text, and row 1 holds a comparison key. The key is the entry without its first
    ''' and last character when it starts with "[", cut to 10 characters for dBase.
    ''' </summary>
    <SuppressMessage("Microsoft.Performance", "CA1814:PreferJaggedArraysOverMultidimensional", MessageId:="Body")>
    Private Function ClearDupes(ByRef inStr As String, ByRef bSelect As Boolean, ByRef isDBBase As Boolean) As String
        Dim tempStr As String
        Dim i As Integer
        Dim j As Integer
        Dim inArray(,) As String
        Dim sArray() As String
        ClearDupes = ""

        ' GetSplit keeps expressions that contain commas as single entries, so the bounds of
        ' inArray match the real columns.
        sArray = GetSplit(inStr)     'get an array of columns
        ReDim inArray(1, UBound(sArray))    'get the right sized array for all columns

        For i = 0 To UBound(sArray)    'and fill in the temp array with the corresponding split values
            tempStr = Trim(sArray(i))
            inArray(0, i) = tempStr
            ' The outer characters are removed only when the entry starts with "[". For "[x] as
            ' [y]" the key becomes "x] as [y".
            If tempStr.StartsWith("[") Then   'if you have a [def] then trim off the brackets so you are doing a straight compare on the columns
                tempStr = Mid(tempStr, 2, tempStr.Length - 2)
            End If
            If isDBBase AndAlso tempStr.Length > 10 Then
                inArray(1, i) = tempStr.Substring(0, 10)
            Else
                inArray(1, i) = tempStr
            End If
        Next

        ' Compares each pair once, later entry against earlier. Entries with the same key and the
        ' same text (case-insensitive) are marked "[]" so the final join skips them. Same key but
        ' different text keeps both.
        For i = 0 To UBound(sArray)
            For j = i + 1 To UBound(sArray)  'don't need to re-test the same ones
                If inArray(1, i) = inArray(1, j) Then
                    If inArray(0, i) = inArray(0, j) Then
                        inArray(1, j) = "[]"
                    Else
                        'ok now we got a match/dupe. 
                        If isDBBase And Strings.InStr(1, inArray(0, j), " as ") = 0 Then
                            ' A dBase clash on an entry with no existing alias is renamed F_ plus
                            ' its index. For example, [ADDRESS_LINE1] and [ADDRESS_LINE2] both
                            ' give the key ADDRESS_LI, so the second becomes "[ADDRESS_LINE2] as
                            ' F_1" in a SELECT list and just F_1 in the output-name list.
                            tempStr = "F_" & j
                            If bSelect Then
                                IAddressMessage(Nothing, MessageType.mtInformation, Lt("The column name") & " " & inArray(0, j) & " " & Lt("has been renamed to") & " " & tempStr & " " & Lt("to conform to the DBase specifications."), Lt("Column name renamed on DBase export"))
                                inArray(0, j) = inArray(0, j) & " as " & tempStr
                            Else
                                inArray(0, j) = tempStr
                            End If
                            ' The key is updated to the new name so later comparisons test against
                            ' F_j.
                            inArray(1, j) = tempStr
                        End If
                    End If
                End If
            Next
        Next

        For i = 0 To UBound(sArray)
            If inArray(1, i) <> "[]" Then
                ClearDupes = ClearDupes & inArray(0, i) & ", "
            End If
        Next
        ' Removes the trailing ", " left by the join loop.
        If Not String.IsNullOrWhiteSpace(ClearDupes) Then ClearDupes = Mid(ClearDupes, 1, ClearDupes.Length - 2)
    End Function
    ''' <summary>
    ''' Splits a column list on commas, then rejoins pieces that belong to one bracketed name or one
    ''' parenthesised expression. Blank pieces are skipped, and the result is cut to the number of
    ''' entries kept.
    ''' </summary>
    Private Function GetSplit(str_Renamed As String) As String()
        Dim i As Integer
        Dim sArray() As String
        Dim rArray() As String
        Dim sInArray As Boolean
        Dim j As Integer
        Dim k As Integer

        sArray = Split(str_Renamed, ",")

        j = 0
        ReDim rArray(UBound(sArray))
        For i = 0 To UBound(sArray)    'we don't care about the right ordering 
            If sArray(i) <> "" Then
                Do
                    ' A piece that opens "[" without closing it absorbs the next pieces until one
                    ' ends in "]". The absorbed pieces are emptied so the outer loop skips them.
                    If Mid(Trim(sArray(i)), 1, 1) = "[" And Right(Trim(sArray(i)), 1) <> "]" Then
                        sInArray = True
                        k = i + 1
                        Do While Right(Trim(sArray(k)), 1) <> "]"
                            sArray(i) = sArray(i) + "," + sArray(k)
                            sArray(k) = ""
                            k = k + 1
                        Loop
                        sArray(i) = sArray(i) + "," + sArray(k)
                        sArray(k) = ""
                    ElseIf Mid(Trim(sArray(i)), 1, 1) = "[" And Right(Trim(sArray(i)), 1) = "]" Then
                        sInArray = False
                    ElseIf InStr(1, sArray(i), "(") > 0 And InStr(1, sArray(i), ")") = 0 Then
                        sInArray = True
                        k = i + 1
                        Do While InStr(1, sArray(k), ")") = 0
                            sArray(i) = sArray(i) + "," + sArray(k)
                            sArray(k) = ""
                            k = k + 1
                        Loop
                        sArray(i) = sArray(i) + "," + sArray(k)
                        sArray(k) = ""
                    Else
                        sInArray = False
                    End If
                    ' After a merge, sInArray is True and the loop runs again on the merged text.
                    ' That text now passes the else branches, is stored, and ends the loop.
                    If Not sInArray Then
                        rArray(j) = sArray(i)
                        j = j + 1
                    End If
                Loop While sInArray
            End If
        Next
        ReDim Preserve rArray(j - 1)
        GetSplit = rArray
    End Function
End Module
