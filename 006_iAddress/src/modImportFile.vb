' Builds the program's Access work database from an imported address file and loads its rows into
' the addlist table. CreateDBV5 maps each source column to an internal column through the parallel
' index tables Lstoptions and LookupName, and stores the result in the module-level MapFields
' array. It then creates or extends addlist and hands off to one loader: InputVals or
' InputValsODBC work row by row through ADO recordsets, InputValsFast runs a single INSERT…SELECT,
' and two PCT readers handle PCT files. Every loader reads MapFields, so CreateDBV5 must fill it
' first. Option Compare Text makes every = and Select Case string test in this module
' case-insensitive.
Option Compare Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Module modImportFile
    ''' <summary>
    ''' COM error code compared with COMException.ErrorCode in InputValsODBC. It recognises a value
    ''' the target column rejected by type, so the loader can fall back to writing that column as
    ''' text.
    ''' </summary>
    Private Const DISP_E_TYPEMISMATCH As Integer = &H80020005
    ''' <summary>
    ''' Pairs a merge slot with the source column names whose values are joined into it. The slot is
    ''' the position in entriesWithMergedColumns (0 to 4), which MergelookupName turns into a target
    ''' column. Only InputVals builds these.
    ''' </summary>
    Private Class MergeFields
        Private _index As Integer
        Private _fields() As String
        Sub New(ByVal index As Integer, ByVal fields() As String)
            _index = index
            _fields = fields
        End Sub
        Public Property Index As Integer
            Get
                Return _index
            End Get
            Set(value As Integer)
                _index = value
            End Set
        End Property
        Public Property Fields As String()
            Get
                Return _fields
            End Get
            Set(value As String())
                _fields = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Each match is a repeated run of either characters other than brackets and commas, or one
    ''' bracketed name, so only commas separate matches. "[FIRST],[LAST]" gives two matches,
    ''' "[FIRST]" and "[LAST]". A spec with no comma is a single match however many bracketed names
    ''' it holds. CreateDBV5 treats a column spec as merged only when it yields more than one match.
    ''' </summary>
    Private Const MERGEREGEX = "(?:[^\]\[,]+|\[[^\]\[]+\])+" ' This is used to find [PAT1] & [Pat2] in our merge statement
    ''' <summary>
    ''' Holds the target addlist column name for each source column, indexed by the source column's
    ''' position. CreateDBV5 fills it; every loader and FindLongRecords read it. An empty entry
    ''' makes InputValsFast leave that source column out of the insert.
    ''' </summary>
    Private MapFields() As String
    ''' <summary>
    ''' Value classes that InputValsODBC caches per column, so rows do not re-inspect column types.
    ''' FTYPE_UNKNOWN also marks a column that was switched to plain text after a type mismatch.
    ''' </summary>
    Private Const FTYPE_UNKNOWN = -1
    Private Const FTYPE_STRING = 0
    Private Const FTYPE_NUMERIC = 1
    Private Const FTYPE_DATE = 2
    Private Const FTYPE_BOOLEAN = 3

    ''' <summary>
    ''' Returns the name an incoming column gets in addlist during a merge. Names that
    ''' IsFieldiAddress flags as internal get an "IN_" prefix. Names it does not flag come back
    ''' trimmed and unchanged, even if such a column already exists. fname is ByRef, so the caller's
    ''' variable is trimmed too.
    ''' </summary>
    Public Function CheckNameMerge(ByRef db As DBADO, ByRef fname As String, ByRef tablename As String, ByRef fieldList As List(Of ADOField)) As String

        ' Generates an unique field name based on the original name.
        fname = Trim(fname)
        If IsFieldiAddress(fname, True) Then
            ' routine renames columns to prevent overwriting created names and newly imported fields
            CheckNameMerge = "IN_" & fname
            ' The candidate is retried while it is itself internal, already a column of tablename,
            ' or already among the incoming columns in fieldList. A renamed column therefore
            ' clashes with neither side of the merge.
            Do While IsFieldiAddress(CheckNameMerge, True) OrElse db.DoesFieldExist(tablename, CheckNameMerge) OrElse DoesFieldExistInList(fieldList, CheckNameMerge)
                ' Str puts a leading space before a non-negative number, and Rnd stays below 1. A
                ' retry therefore looks like "IN_ADD 5317", with a suffix from 0 to 9999. Each
                ' retry starts again from fname instead of extending the previous candidate.
                CheckNameMerge = "IN_" & fname & Str(CShort(Rnd() * 9999))
            Loop
        Else
            CheckNameMerge = fname
        End If

    End Function


    ''' <summary>
    ''' Compares outname with each ADOField name in turn. Under Option Compare Text the test ignores
    ''' case, so "add" matches "ADD". An empty list returns False.
    ''' </summary>
    Private Function DoesFieldExistInList(ByRef fieldList As List(Of ADOField), ByVal outname As String) As Boolean

        Dim i As Integer

        For i = 0 To fieldList.Count - 1
            If outname = fieldList(i).Name Then
                Return True
            End If
        Next i

        Return False

    End Function
    ''' <summary>
    ''' Applies the same renaming rule as CheckNameMerge to a fresh import. Clashes are checked
    ''' against the DBADO table and against the columns of the source recordset rs. fname is ByVal
    ''' here, so the caller's copy is not trimmed.
    ''' </summary>
    Public Function CheckName2(ByRef db As DBADO, ByVal fname As String, ByVal tablename As String, ByRef rs As ADODB.Recordset) As String

        ' routine renames columns to prevent overwriting created names and newly imported fields
        fname = Trim(fname)
        If IsFieldiAddress(fname, True) Then
            CheckName2 = "IN_" & fname
            Do While IsFieldiAddress(CheckName2, True) OrElse (db.DoesFieldExist(tablename, CheckName2)) OrElse (DoesColumnExistInRecordset(rs, CheckName2))
                CheckName2 = "IN_" & fname & Str(CShort(Rnd() * 9999))
            Loop
        Else
            CheckName2 = fname
        End If

    End Function

    ''' <summary>
    ''' Overload for the OLE work database that CreateDBV5 is still building; its logic matches the
    ''' DBADO overload step for step.
    ''' </summary>
    Public Function CheckName2(ByRef db As DBOLE, ByVal fname As String, ByVal tablename As String, ByRef rs As ADODB.Recordset) As String

        ' routine renames columns to prevent overwriting created names and newly imported fields
        fname = Trim(fname)
        If IsFieldiAddress(fname, True) Then
            CheckName2 = "IN_" & fname
            Do While IsFieldiAddress(CheckName2, True) OrElse (db.DoesFieldExist(tablename, CheckName2)) OrElse (DoesColumnExistInRecordset(rs, CheckName2))
                CheckName2 = "IN_" & fname & Str(CShort(Rnd() * 9999))
            Loop
        Else
            CheckName2 = fname
        End If

    End Function

    ''' <summary>
    ''' Indexes 0 to 27 must line up with LookupName. CreateDBV5 loops lst from 0 to 27, compares
    ''' the source column name with Lstoptions(lst), and on a match takes LookupName(lst) as the
    ''' target. A new field needs the same index in both functions and a higher bound in those
    ''' loops. Any other index returns an empty string.
    ''' </summary>
    Private Function Lstoptions(ByVal fieldNumber As Integer, ByVal inFileOption As InputFileOptions) As String
        ' This function returns the original file column name based on the internal field number

        Select Case fieldNumber
            Case 0 : Lstoptions = inFileOption.name3Column 'ADDHD
            Case 1 : Lstoptions = inFileOption.add2Column ' ADD2 
            Case 2 : Lstoptions = inFileOption.cityColumn ' City
            Case 3 : Lstoptions = inFileOption.provinceColumn ' Prov
            Case 4 : Lstoptions = inFileOption.add1Column ' ADD
            Case 5 : Lstoptions = inFileOption.fNameColumn ' Fnam
            Case 6 : Lstoptions = inFileOption.lNameColumn 'lnam
            Case 7 : Lstoptions = inFileOption.name1Column ' Name1
            Case 8 : Lstoptions = inFileOption.name2Column ' Name2
            Case 9 : Lstoptions = inFileOption.postalCodeColumn  'postal code
            Case 10 : Lstoptions = inFileOption.languageColumn ' Language
            Case 11 : Lstoptions = inFileOption.countryColumn 'country
            Case 12 : Lstoptions = inFileOption.bagBunColumn 'bagbun
            Case 13 : Lstoptions = inFileOption.dmcColumn
            Case 14 : Lstoptions = inFileOption.US_DeliveryPoint
            Case 15 : Lstoptions = inFileOption.US_CarrierRoute
            Case 16 : Lstoptions = inFileOption.US_ZipPlus4
            Case 17 : Lstoptions = inFileOption.US_FirmName
            Case 18 : Lstoptions = inFileOption.US_Urbanization
            Case 19 : Lstoptions = inFileOption.US_ELOT
            Case 20 : Lstoptions = inFileOption.US_Walk
            Case 21 : Lstoptions = inFileOption.US_Weight_Oz
            Case 22 : Lstoptions = inFileOption.US_Thickness_In
            Case 23 : Lstoptions = inFileOption.US_ResBus
            Case 24 : Lstoptions = inFileOption.CA_Thickness_mm
            Case 25 : Lstoptions = inFileOption.CA_Weight_g
            Case 26 : Lstoptions = inFileOption.US_CountyCode
            Case 27 : Lstoptions = inFileOption.US_FirmCount
            Case Else : Lstoptions = String.Empty
        End Select

    End Function

    ''' <summary>
    ''' The index is the merge slot from entriesWithMergedColumns: 0 add1, 1 add2, 2 name1, 3 name2,
    ''' 4 name3. Slot 5 and above return "", so callers must skip empty slots before using the name.
    ''' </summary>
    Private Function MergelookupName(ByVal fieldNumber As Integer) As String
        ' This function returns the column name that receives a merged entry

        MergelookupName = ""
        Select Case fieldNumber
            Case 0 : MergelookupName = "ADD"
            Case 1 : MergelookupName = "ADD2"
            Case 2 : MergelookupName = "NAME1"
            Case 3 : MergelookupName = "NAME2"
            Case 4 : MergelookupName = "NAME3"
        End Select

    End Function

    ''' <summary>
    ''' Gives the internal column name for each Lstoptions index. Indexes 3 and 9 depend on
    ''' ImpFile.currentCountryMode: for US_DB the same user option lands in STATE and ZIP, otherwise
    ''' in PROV and PC. The country mode must therefore be set before CreateDBV5 maps the columns.
    ''' </summary>
    Private Function LookupName(ByVal fieldNumber As Integer) As String

        Select Case fieldNumber
            Case 0 : LookupName = "NAME3" ' Firm Name
            Case 1 : LookupName = "ADD2" ' Address 2
            Case 2 : LookupName = "CITY" ' City
            Case 3 : LookupName = If(ImpFile.currentCountryMode = "US_DB", "STATE", "PROV") ' State
            Case 4 : LookupName = "ADD" ' Address 
            Case 5 : LookupName = "FNAM" ' First Name
            Case 6 : LookupName = "LNAM" ' Last Name
            Case 7 : LookupName = "NAME1" ' Title
            Case 8 : LookupName = "NAME2" ' Initials 
            Case 9 : LookupName = If(ImpFile.currentCountryMode = "US_DB", "ZIP", "PC") ' Zip Code
            Case 10 : LookupName = "USER_LANG" ' Language
            Case 11 : LookupName = "COUNTRY" ' Country
            Case 12 : LookupName = "BAGBUN" ' BAGBUN
            Case 13 : LookupName = "DMC"
            Case 14 : LookupName = "DELIVERY_POINT"
            Case 15 : LookupName = "CARRIER_ROUTE"
            Case 16 : LookupName = "ZIP_4"
            Case 17 : LookupName = "FIRM_NAME"
            Case 18 : LookupName = "URBANIZATION"
            Case 19 : LookupName = "ELOT"
            Case 20 : LookupName = "WALK"
            Case 21 : LookupName = "US_WEIGHT_OZ"
            Case 22 : LookupName = "US_THICKNESS_IN"
            Case 23 : LookupName = "RESBUS"
            Case 24 : LookupName = "CA_THICKNESS_MM"
            Case 25 : LookupName = "CA_WEIGHT_G"
            Case 26 : LookupName = "COUNTY_CODE"
            Case 27 : LookupName = "FLGFIRMCOUNT"
            Case Else : LookupName = String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Splits a raw US zip into a five-digit zip, a four-digit add-on and a delivery point. It
    ''' first collects only the digits: spaces, hyphens and other punctuation are dropped, and a
    ''' letter O counts as zero. Any other letter from A to Z, compared as text, stops the split.
    ''' Example: "12345-6789-01" gives the digits 12345678901, so zipcode_out is "12345", zip4
    ''' "6789" and dp "01".
    ''' </summary>
    Public Sub Zip4Split(ByRef zipcode_in As String, ByRef zipcode_out As String, ByRef zip4 As String, ByRef dp As String)

        Dim i As Integer, c As String
        Dim z As String

        zip4 = "" : dp = ""

        ' rebuild string
        z = ""
        For i = 1 To Len(zipcode_in)
            c = Mid(zipcode_in, i, 1)
            If IsNumeric(c) Then
                z = z & c
            ElseIf c = "O" Then
                z = z & "0"
            ElseIf (c >= "A") And (c <= "Z") Then
                ' A letter means the value is not a US zip (for instance "K1A 0B1"). The whole
                ' input is returned unchanged, and zip4 and dp stay empty.
                zipcode_out = zipcode_in
                Exit Sub
            End If
        Next i

        ' With more than five digits, the first five are the zip, the next up to four the add-on
        ' and the next up to two the delivery point. Digits after the eleventh are ignored. With
        ' "123456", zip4 is just "6" and dp stays empty.
        If Len(z) > 5 Then
            zipcode_out = z.Substring(0, 5)
            z = Mid(z, 6)
            If Len(z) > 4 Then
                zip4 = z.Substring(0, 4)
                z = Mid(z, 5)
                If Len(z) > 2 Then
                    dp = z.Substring(0, 2)
                Else
                    dp = z
                End If
            Else
                zip4 = z
            End If
        ElseIf Len(z) = 5 Then
            zipcode_out = z
        Else
            ' Fewer than five digits, such as "1234", leave the input unchanged, and zip4 and dp
            ' stay empty.
            zipcode_out = zipcode_in
        End If

    End Sub

    ''' <summary>
    ''' Post-import pass for US jobs. It reads every addlist row whose ZIP is at least nine
    ''' characters and whose ZIP_4 is empty, splits ZIP with Zip4Split, and writes ZIP, ZIP_4 and
    ''' DELIVERY_POINT back by iAddressID. addlistCount only scales the progress display. Failures
    ''' are reported through GenericException and not rethrown, so CreateDBV5 goes on after a failed
    ''' split.
    ''' </summary>
    Public Sub DoZip4Split(ByVal dbPath As String, ByVal addlistCount As Long)

        Dim zipcode_out As String = String.Empty, zip4 As String = String.Empty, dp As String = String.Empty
        Dim recordCount As Long = 0
        Dim transaction As OleDb.OleDbTransaction = Nothing
        Try
            INDICATORS(True, False, True, Lt("Inputting Values") & Le(": 0%"), 0)

            Using db As DBOLE = New DBOLE(dbPath, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                ' One transaction covers both the reader and the updates. Both commands must carry
                ' the current transaction object, which is why each batch commit reassigns it to
                ' both.
                transaction = db.connection.BeginTransaction
                ' OleDb binds parameters by position, not by name. The four Parameters.Add calls
                ' below must stay in the same order as the placeholders here: ZIP, ZIP_4,
                ' DELIVERY_POINT, then the ID.
                Using command As New System.Data.OleDb.OleDbCommand("UPDATE addlist SET [ZIP]=@vZIP, [ZIP_4]=@vZIP4, [DELIVERY_POINT]=@vDELIVERY_POINT WHERE [iAddressID]=@vID", db.connection, transaction)
                    ' The ZIP_4 filter stops rows that were already split from being processed
                    ' again. A nine-character ZIP such as "123456789" is the shortest candidate.
                    Using command2 As New System.Data.OleDb.OleDbCommand("SELECT [iAddressID], [ZIP], [DELIVERY_POINT] FROM addlist WHERE len(ZIP) >= 9 and (ZIP_4 is null or ZIP_4 = '')", db.connection, transaction)
                        Using reader2 As OleDb.OleDbDataReader = command2.ExecuteReader()
                            While reader2.Read()
                                recordCount += 1
                                ' Every 1000 rows the work is committed and a new transaction
                                ' started, which keeps each transaction to a bounded size. The
                                ' progress bar moves only at these points: at row 3000 of 12000 it
                                ' shows 25%.
                                If recordCount Mod 1000 = 0 Then
                                    transaction.Commit()
                                    transaction = db.connection.BeginTransaction
                                    command.Transaction = transaction
                                    command2.Transaction = transaction
                                    INDICATORS(True, False, True, Lt("Inputting Values:") & Space(1) & CStr(CShort(recordCount / addlistCount * 100)) & "%", CInt(recordCount / addlistCount * 100))
                                End If
                                ' Rows with a blank ZIP are skipped and keep their current values.
                                If Not String.IsNullOrWhiteSpace(FVS(reader2, "ZIP")) Then
                                    Zip4Split(FVS(reader2, "ZIP"), zipcode_out, zip4, dp)
                                    ' When ZIP held no delivery-point digits, the row's existing
                                    ' DELIVERY_POINT is written back instead of an empty value.
                                    ' Example: "123456789" gives an empty dp, so the stored
                                    ' delivery point is kept.
                                    If String.IsNullOrWhiteSpace(dp) Then
                                        dp = FVS(reader2, "DELIVERY_POINT")
                                    End If
                                    ' The same command object serves every row, so its parameters
                                    ' are cleared before this row's four are added.
                                    command.Parameters.Clear()
                                    command.Parameters.Add("@vZIP", OleDb.OleDbType.VarWChar).Value = zipcode_out
                                    command.Parameters.Add("@vZIP4", OleDb.OleDbType.VarWChar).Value = zip4
                                    command.Parameters.Add("@vDELIVERY_POINT", OleDb.OleDbType.VarWChar).Value = dp
                                    command.Parameters.Add("@vID", OleDb.OleDbType.Integer).Value = FVI(reader2, "iAddressID")
                                    command.ExecuteNonQuery()
                                End If
                            End While
                            ' Commits the final partial batch, the rows after the last multiple of
                            ' 1000.
                            transaction.Commit()
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2094"), Lt("Failed to split zip field"))
        Finally
            ' The variable holds the latest transaction, or Nothing if the failure came before
            ' BeginTransaction. It is disposed in either case, and the progress indicator is
            ' always hidden.
            If transaction IsNot Nothing Then
                transaction.Dispose()
            End If
            INDICATORS(False, False, False, "", 0)
        End Try

    End Sub

    ''' <summary>
    ''' Builds or extends the work database for one input file and loads its rows. It returns True
    ''' only when the rows are loaded and ImpFile.DbTemp and ImpFile.Rstemp are open on addlist.
    ''' With MergeFlag set, it adds missing columns to the existing work file and jumps to the
    ''' loading step. Otherwise it first creates a new work file holding addlist and its helper
    ''' tables. CP is a checkpoint string passed to GenericException on failure, showing how far the
    ''' function got.
    ''' </summary>
    Public Function CreateDBV5(ByRef inFileOption As InputFileOptions) As Boolean

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter CreateDBV5:")
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        sw.Reset()
        sw.Start()

        Dim db As DBADO = Nothing
        Dim rs As ADODB.Recordset = Nothing
        Dim DBnameTemp As String = String.Empty
        Dim newName As String = String.Empty
        Dim add1flag As Boolean = False, add2flag As Boolean = False
        Dim cityflag As Boolean = False
        Dim provflag As Boolean = False
        Dim pcflag As Boolean = False
        Dim zip4flag As Boolean = False
        Dim zip9flag As Boolean = False
        Dim deliveryFlag As Boolean = False
        Dim carrierflag As Boolean = False
        Dim countryflag As Boolean = False
        Dim urbanizationFlag As Boolean = False
        Dim firmNameHeaderFound As Boolean = False
        Dim fieldsize As Integer
        Dim CP As String
        ' Merge slots 0 to 4 hold the raw column spec when add1, add2, name1, name2 or name3 is
        ' built from several source columns, in MergelookupName order. Slot 5 is never set and
        ' stays "". An empty slot means no merge for that target.
        Dim entriesWithMergedColumns() As String = New String(5) {}
        Dim regex As New Regex(MERGEREGEX, RegexOptions.None)
        Dim resbusFlag As Boolean = False
        Dim elotFlag As Boolean = False, walkFlag As Boolean = False, countyFlag As Boolean = False
        ' Highest source column index to process; the column loops below run from 0 to maxFields
        ' inclusive.
        Dim maxFields As Integer = GetMaxNumberOfFieldsForAddlist(ImpFile.rsADO)


        For i = 0 To entriesWithMergedColumns.Length - 1
            entriesWithMergedColumns(i) = ""
        Next i

        ' check for merge
        If regex.Matches(inFileOption.add1Column).Count > 1 Then
            ' A spec such as "[STREETNO],[STREET]" gives two MERGEREGEX matches and is stored for
            ' merging. A single column name gives one match and is left to the normal mapping.
            entriesWithMergedColumns(0) = inFileOption.add1Column
        End If

        If regex.Matches(inFileOption.add2Column).Count > 1 Then
            entriesWithMergedColumns(1) = inFileOption.add2Column
        End If

        If regex.Matches(inFileOption.name1Column).Count > 1 Then
            entriesWithMergedColumns(2) = inFileOption.name1Column
        End If

        If regex.Matches(inFileOption.name2Column).Count > 1 Then
            entriesWithMergedColumns(3) = inFileOption.name2Column
        End If

        If regex.Matches(inFileOption.name3Column).Count > 1 Then
            entriesWithMergedColumns(4) = inFileOption.name3Column
        End If

        CP = "0"
        Try

            If MergeFlag Then
                DBnameTemp = ImpFile.WorkName
                SetPBar(Lt("Merging file, please stand by..."))
            Else
                SetPBar(Lt("Creating New Database, please stand by..."))
            End If

            ' ReDim with Fields.Count as upper bound gives one slot per source column plus one.
            ' PCT input maps no source columns, so a single slot is enough.
            If inFileOption.PCTFileName <> "" Then
                ReDim MapFields(0)
            Else
                ReDim MapFields(ImpFile.rsADO.Fields.Count)
            End If
            CP = "1"

            ' Merge path: addlist already exists in ImpFile.WorkName, so this branch only
            ' reconciles column names and types and adds missing columns.
            If (MergeFlag) AndAlso (ImpFile.rsADO IsNot Nothing) Then
                Dim originalFields As New List(Of ADOField)
                ' Copies name, type and size of each source column, so the rename and type checks
                ' below can compare them with the existing table.
                For index As Integer = 0 To maxFields
                    Dim adoF As New ADOField(ImpFile.rsADO.Fields(index).Name, ImpFile.rsADO.Fields(index).Type, ImpFile.rsADO.Fields(index).DefinedSize, Nothing)
                    originalFields.Add(adoF)
                Next

                CP = "10"

                ' Renaming merged columns based on renaming with previous merges names
                db = DBADO.OpenDatabase(ImpFile.WorkName, DBADO.DatabaseTypeEnum.Access2000, False, "")
                Dim mergedFields As New List(Of ADOField)
                Try
                    rs = db.OpenTable("addlist", False, False)
                    For i = 0 To maxFields

                        ' Tries each of the 28 mapping slots; a source name matches a user option
                        ' with or without surrounding brackets. The rename runs only after slot 27
                        ' has also failed to match. Such a column keeps its own name and is
                        ' renamed by CheckNameMerge only if it clashes with an internal name.
                        For lst = 0 To 27
                            If originalFields(i).Name.Trim.ToUpper = Lstoptions(lst, inFileOption).ToUpper OrElse "[" & originalFields(i).Name.Trim.ToUpper & "]" = Lstoptions(lst, inFileOption).ToUpper Then
                                MapFields(i) = LookupName(lst)
                                Exit For
                            End If

                            If lst = 27 Then
                                ' rename fields
                                MapFields(i) = CheckNameMerge(db, Trim(originalFields(i).Name), "addlist", originalFields)
                            End If
                        Next

                        Dim merge2colFound As Boolean = False
                        Dim merge2colOrigFound As Boolean = False
                        ' Looks for the mapped column and its "ORIG" copy in the existing table,
                        ' and stops early once both are found. Finding the mapped column also
                        ' triggers the type comparison, because an existing column is reused with
                        ' its current type.
                        For k As Integer = 0 To rs.Fields.Count - 1
                            If UCase(rs.Fields(k).Name) = UCase(MapFields(i)) Then
                                ' merged column found
                                merge2colFound = True
                                ' Only a string/numeric mismatch stops the merge. Text arriving in
                                ' a numeric column asks the user whether to continue. Numeric data
                                ' arriving in a text column is fatal unless allFieldsAsText is
                                ' set. Other type differences pass without a message.
                                If rs.Fields(k).Type <> originalFields(i).Type Then
                                    ' field types don't match
                                    If ADOField.IsColumnString(originalFields(i).Type) AndAlso ADOField.IsColumnNumeric(rs.Fields(k).Type) Then
                                        Dim response As MsgBoxResult = MsgBoxResult.No
                                        response = IAddressMessage(Nothing, MessageType.mtQuestionYesNo, Lt("The field") & Space(1) & rs.Fields(k).Name & Space(1) & Lt("is a text field which will be merged with a numeric field.") & Space(1) & Lt("Data loss may occur.") & Environment.NewLine & Lt("Would you like to continue and merge the file?"), Lt("Merged Field Type Error"))
                                        If response = MsgBoxResult.No Then
                                            Return False
                                        End If
                                    ElseIf ADOField.IsColumnString(rs.Fields(k).Type) AndAlso ADOField.IsColumnNumeric(originalFields(i).Type) Then
                                        If Not inFileOption.allFieldsAsText Then
                                            IAddressMessage(Nothing, MessageType.mtFatal, Lt("Cannot merge a text field with a numeric one.") & Environment.NewLine & Lt("Field:") & Space(1) & rs.Fields(k).Name, "Merged Field Type Error")
                                            Return False
                                        End If

                                    End If
                                End If
                            End If

                            If UCase(rs.Fields(k).Name) = UCase("ORIG" & MapFields(i)) Then
                                'original merged column found
                                merge2colOrigFound = True
                            End If

                            If merge2colOrigFound AndAlso merge2colFound Then
                                Exit For
                            End If
                        Next

                        ' A source that cannot report its size falls back to 255, the largest
                        ' width accepted below.
                        Try
                            fieldsize = originalFields(i).Size
                        Catch ex As MissingMethodException
                            fieldsize = 255
                        End Try
                        ' A size above 255 aborts the whole merge. The recordset and database are
                        ' closed here and False is returned before any column is added.
                        If fieldsize > 255 Then
                            MsgBox(Lt("The field") & " (" & originalFields(i).Name & " " & Lt("is too large") & " (" & Lt("size") & "=" & CStr(fieldsize) & ").  " & Lt("Please trim the field to 255 characters or less."), MsgBoxStyle.Critical)
                            rs.Close()
                            rs = Nothing
                            db.Close()
                            Return False

                        End If

                        CP = "20"
                        ' ORIG copies are created only for the listed name and location fields,
                        ' and only when the table lacks one. Name fields with numeric or date
                        ' sources get a copy 20 wide; the rest take the source size.
                        If Not merge2colOrigFound Then
                            If MapFields(i) = "NAME1" Or MapFields(i) = "NAME2" Or MapFields(i) = "NAME3" Or
                                MapFields(i) = "FNAM" Or MapFields(i) = "LNAM" Then
                                If ADOField.IsColumnNumeric(originalFields(i).Type) Or ADOField.IsColumnDate(originalFields(i).Type) Then fieldsize = 20
                                mergedFields.Add(New ADOField("ORIG" & MapFields(i), originalFields(i).Type, fieldsize, Nothing))
                            ElseIf MapFields(i) = "ADD2" Or MapFields(i) = "CITY" Or MapFields(i) = "PROV" Or MapFields(i) = "ADD" Or
                                MapFields(i) = "PC" Or MapFields(i) = "USER_LANG" Or MapFields(i) = "COUNTRY" Then
                                mergedFields.Add(New ADOField("ORIG" & MapFields(i), originalFields(i).Type, fieldsize, Nothing))
                            End If
                        End If
                        ' The mapped column itself is added only when the table lacks it; an
                        ' existing column is reused with its current definition.
                        If Not merge2colFound Then mergedFields.Add(New ADOField(MapFields(i), originalFields(i).Type, fieldsize, Nothing))
                    Next i
                    CP = "30"
                    ' Merged name slots 2 to 4 need a target and an ORIG column, since no single
                    ' source column maps to them. Each column is added only if the table lacks it.
                    If entriesWithMergedColumns(2) <> "" And Not db.DoesFieldExist("addlist", "NAME1") Then mergedFields.Add(New ADOField("NAME1", 202, 255, Nothing))
                    If entriesWithMergedColumns(2) <> "" And Not db.DoesFieldExist("addlist", "ORIGNAME1") Then mergedFields.Add(New ADOField("ORIGNAME1", 202, 255, Nothing))
                    If entriesWithMergedColumns(3) <> "" And Not db.DoesFieldExist("addlist", "NAME2") Then mergedFields.Add(New ADOField("NAME2", 202, 255, Nothing))
                    If entriesWithMergedColumns(3) <> "" And Not db.DoesFieldExist("addlist", "ORIGNAME2") Then mergedFields.Add(New ADOField("ORIGNAME2", 202, 255, Nothing))
                    If entriesWithMergedColumns(4) <> "" And Not db.DoesFieldExist("addlist", "NAME3") Then mergedFields.Add(New ADOField("NAME3", 202, 255, Nothing))
                    If entriesWithMergedColumns(4) <> "" And Not db.DoesFieldExist("addlist", "ORIGNAME3") Then mergedFields.Add(New ADOField("ORIGNAME3", 202, 255, Nothing))
                Finally
                    ' The addlist recordset is closed here, before the ALTER TABLE statements
                    ' below, so no recordset from this function is open on the table while its
                    ' schema changes.
                    If rs IsNot Nothing Then
                        rs.Close()
                    End If
                    rs = Nothing
                End Try
                ' Columns are added one ALTER TABLE statement at a time from the collected list,
                ' always to addlist.
                For Each column As ADOField In mergedFields
                    db.Execute(String.Format("ALTER TABLE {0} ADD COLUMN {1}", "addlist", column.ToSQL))
                Next column
                ' Skips creating a new work file. db stays open on the existing file, and
                ' DBnameTemp already names it; the loading step relies on both.
                GoTo inputValues
            End If
            CP = "40"
            ' New-import path: a fresh ".pjf64" work file is created in the work folder. It
            ' becomes ImpFile.WorkName and is the file reopened at the end of this function.
            ImpFile.WorkName = CreateWorkFileOLE(GetWorkPath(String.Empty), ".pjf64")
            DBnameTemp = ImpFile.WorkName
            ' Column definitions are gathered first and the table is created in one CreateTable
            ' call. Columns therefore appear in the order they are appended to the list.
            Using workDb As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                Dim columns As New List(Of ADOField)
                ' PCT input copies no source columns; the fixed columns added below include every
                ' column the PCT readers write.
                If inFileOption.PCTFileName = "" Then
                    ImpFile.rsADO.MoveFirst()
                    For counter As Integer = 0 To maxFields
                        fieldsize = 0
                        Dim datatype As ADODB.DataTypeEnum
                        ' A column without a header gets a positional name. Because + binds
                        ' tighter than &, the third column (counter 2) becomes "F3".
                        If String.IsNullOrWhiteSpace(ImpFile.rsADO.Fields(counter).Name) Then
                            newName = "F" & counter + 1
                        Else
                            ' The source name is trimmed and upper-cased and the option has its
                            ' brackets removed, so an option "[City]" matches a source column "
                            ' CITY ".
                            For lst = 0 To 27
                                ' Empty options are skipped so an unset option cannot match; the
                                ' lst = 27 test below still runs on those passes.
                                If Not String.IsNullOrEmpty(Lstoptions(lst, inFileOption)) Then
                                    If ImpFile.rsADO.Fields(counter).Name.Trim.ToUpper = Lstoptions(lst, inFileOption).Replace("[", "").Replace("]", "").ToUpper Then
                                        newName = LookupName(lst)
                                        Exit For
                                    End If
                                End If
                                If lst = 27 Then
                                    ' rename fields
                                    newName = CheckName2(workDb, ImpFile.rsADO.Fields(counter).Name, "addlist", ImpFile.rsADO)
                                    ' With dontRenameFields set, a column whose name collides with
                                    ' an internal one cannot become IN_…, so the import stops
                                    ' instead.
                                    If ImpFile.dontRenameFields And newName <> Trim(ImpFile.rsADO.Fields(counter).Name) Then
                                        IAddressMessage(Nothing, MessageType.mtFatal, Lt("The field") & " '" & Trim(ImpFile.rsADO.Fields(counter).Name) & "' " & Lt("is an internal field. To proceed, rename the field or turn on") & " RENAME_FIELDS.", Lt("Internal Field Conflict"))
                                        Return False
                                    End If
                                End If
                            Next lst
                        End If

                        ' fieldsize is reset to 0 at the top of each pass, so this always reads
                        ' the source's declared size, using 255 when the provider cannot report
                        ' one.
                        If fieldsize = 0 Then
                            Try
                                fieldsize = ImpFile.rsADO.Fields(counter).DefinedSize ' size of the external field
                            Catch ex As MissingMethodException
                                fieldsize = 255
                            End Try
                        End If

                        ' Oversized source columns are rejected only when they map to an internal
                        ' field; other wide columns are created as they are.
                        If fieldsize > 255 And IsFieldiAddress(newName, True) Then
                            MsgBox(Lt("The field") & " (" & ImpFile.rsADO.Fields(counter).Name & ") " & Lt("is too large") & " (" & Lt("size") & "=" & CStr(fieldsize) & "). " & Lt("Please trim the field to 255 characters or less."), MsgBoxStyle.Critical)
                            workDb.Close()
                            Return False
                        End If

                        datatype = DBADO.ToValidType(ImpFile.rsADO.Fields(counter).Type)

                        ' allFieldsAsText turns every non-string column into text 255 wide, so the
                        ' size rules below start from 255.
                        If inFileOption.allFieldsAsText AndAlso Not DBADO.IsColumnString(datatype) Then
                            datatype = ADODB.DataTypeEnum.adVarWChar
                            fieldsize = 255
                        End If

                        ' Postal columns are at least 12 wide: a source PC of size 7 becomes 12,
                        ' while one of size 15 stays 15.
                        If (newName = "PC" OrElse newName = "ZIP") And fieldsize <= 11 Then fieldsize = 12


                        CP = "50"
                        ' Location fields get a text ORIG copy of the same width, and their own
                        ' type is forced to text. CITY is widened to at least 40 first unless
                        ' dontExpandFields is set. The flags stop the fallback block below from
                        ' adding a second CITY, PROV/STATE, PC/ZIP or COUNTRY.
                        If (newName = "CITY" OrElse newName = "USER_LANG" OrElse newName = "COUNTRY" OrElse newName = "PROV" _
                            OrElse newName = "STATE" OrElse newName = "PC" OrElse newName = "ZIP") Then

                            If newName = "CITY" And fieldsize < 40 And Not inFileOption.dontExpandFields Then fieldsize = 40
                            If newName = "CITY" Then cityflag = True
                            If newName = "PROV" OrElse newName = "STATE" Then provflag = True
                            If newName = "PC" OrElse newName = "ZIP" Then pcflag = True
                            If newName = "COUNTRY" Then countryflag = True
                            datatype = ADODB.DataTypeEnum.adVarWChar ' DBT_STR
                            columns.Add(New ADOField("ORIG" & newName, 202, fieldsize, Nothing))
                        End If
                        ' These flags stop the US block from adding its own ELOT, WALK,
                        ' COUNTY_CODE or RESBUS column.
                        If newName = "ELOT" Then
                            elotFlag = True
                        ElseIf newName = "WALK" Then
                            walkFlag = True
                        ElseIf newName = "COUNTY_CODE" Then
                            countyFlag = True
                        ElseIf newName = "RESBUS" Then
                            resbusFlag = True
                        End If

                        ' Name and US delivery fields must hold text: a numeric or date source
                        ' becomes text 30 wide. This happens before the ORIG copy and the main
                        ' column are defined, so both share the adjusted type and size.
                        If (newName = "NAME1" Or newName = "NAME2" Or newName = "NAME3" Or
                            newName = "FNAM" Or newName = "LNAM" Or newName = "FIRM_NAME" Or newName = "ZIP_4" Or
                            newName = "ZIP_9" Or newName = "CARRIER_ROUTE" Or newName = "URBANIZATION" Or newName = "DELIVERY_POINT") Then
                            If DBADO.IsColumnNumeric(datatype) Or DBADO.IsColumnDate(datatype) Then
                                fieldsize = 30
                                datatype = ADODB.DataTypeEnum.adVarWChar
                            End If
                            If newName = "ZIP_4" Then
                                zip4flag = True
                            ElseIf newName = "ZIP_9" Then
                                zip9flag = True
                            ElseIf newName = "FIRM_NAME" Then
                                firmNameHeaderFound = True
                                datatype = ADODB.DataTypeEnum.adVarWChar
                                ' FIRM_NAME is widened to at least 65, and URBANIZATION below to
                                ' at least 30, unless dontExpandFields is set. Their flags stop
                                ' the US block from adding a second copy.
                                If fieldsize < 65 And Not inFileOption.dontExpandFields Then fieldsize = 65
                            ElseIf newName = "DELIVERY_POINT" Then
                                deliveryFlag = True
                            ElseIf newName = "CARRIER_ROUTE" Then
                                carrierflag = True
                            ElseIf newName = "URBANIZATION" Then
                                urbanizationFlag = True
                                datatype = ADODB.DataTypeEnum.adVarWChar
                                If fieldsize < 30 And Not inFileOption.dontExpandFields Then fieldsize = 30
                            End If
                            columns.Add(New ADOField("ORIG" & newName, datatype, fieldsize, Nothing))
                        End If
                        ' ADD gets a text ORIG copy, widened to 255 unless dontExpandFields is
                        ' set. add1flag stops the default ADD/ORIGADD pair from being added later.
                        ' The main ADD column below shares this type and size.
                        If newName = "ADD" Then
                            add1flag = True
                            If Not workDb.DoesFieldExist("addlist", "add") Then
                                datatype = ADODB.DataTypeEnum.adVarWChar ' DBT_STR
                                If Not inFileOption.dontExpandFields Then fieldsize = 255
                                columns.Add(New ADOField("ORIGADD", datatype, fieldsize, Nothing))
                            End If
                        End If
                        ' ADD2 follows the same rule as ADD, without the existing-column check.
                        If newName = "ADD2" Then
                            add2flag = True
                            datatype = ADODB.DataTypeEnum.adVarWChar ' DBT_STR
                            If Not inFileOption.dontExpandFields Then fieldsize = 255
                            columns.Add(New ADOField("ORIGADD2", datatype, fieldsize, Nothing))
                        End If
                        ' Records the mapping the loaders use: the source column at index counter
                        ' is written into the addlist column named here.
                        MapFields(counter) = newName

                        ' Here we are specifying import field that might need some larger placeholder.
                        If (newName = "NAME1" OrElse newName = "NAME2" OrElse newName = "NAME3" OrElse newName = "ADD" OrElse newName = "ADD2" _
                            OrElse newName = "CITY" OrElse newName = "PROV" OrElse newName = "STATE" OrElse newName = "FNAM" OrElse newName = "LNAM" _
                            OrElse newName = "PC" OrElse newName = "ZIP" OrElse newName = "USER_LANG") _
                            Or newName = "COUNTRY" Or newName = "ZIP_4" Or newName = "ZIP_9" Or newName = "DELIVERY_POINT" Or newName = "FIRM_NAME" Or newName = "CARRIER_ROUTE" Or newName = "URBANIZATION" Then
                            ' The listed fields are created with the type and size settled above,
                            ' which may differ from the source's.
                            columns.Add(New ADOField(newName, datatype, fieldsize, Nothing))
                        ElseIf newName = "US_WEIGHT_OZ" Or newName = "US_THICKNESS_IN" Then
                        ElseIf newName = "CA_WEIGHT_G" Or newName = "CA_THICKNESS_MM" Then
                        ElseIf newName = "FLGFIRMCOUNT" Then
                        Else
                            ' Weight, thickness and FLGFIRMCOUNT get no column from the source,
                            ' because the country blocks below define them with fixed types.
                            ' US_WEIGHT_OZ, US_THICKNESS_IN and FLGFIRMCOUNT are defined for US
                            ' jobs, CA_WEIGHT_G and CA_THICKNESS_MM for Canadian ones. Every other
                            ' field keeps its source type, with precision and scale carried over
                            ' for numeric and decimal columns.
                            If datatype = ADODB.DataTypeEnum.adNumeric OrElse datatype = ADODB.DataTypeEnum.adDecimal Then
                                columns.Add(New ADOField(newName, datatype, fieldsize, Nothing, ImpFile.rsADO.Fields(counter).Precision, ImpFile.rsADO.Fields(counter).NumericScale))
                            Else
                                columns.Add(New ADOField(newName, datatype, fieldsize, Nothing))
                            End If
                        End If
                        ' Automate
                        If typeAutomate.Automation_ON = False Then
                            If counter = maxFields Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                CP = "60"
                ' Merged slots need columns that no single source column creates. add1flag and
                ' add2flag are set so the defaults below do not add ADD or ADD2 a second time.
                If entriesWithMergedColumns(0) <> "" Then   ' new merged address 1
                    add1flag = True
                    If Not workDb.DoesFieldExist("addlist", C.ADDLIST_COLUMN_ADD_NAME) Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_ADD_NAME, 202, C.ADDLIST_COLUMN_ADD_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGADD", 202, C.ADDLIST_COLUMN_ADD_SIZE, Nothing))
                    End If
                End If
                If entriesWithMergedColumns(1) <> "" Then   ' new merged address 2
                    add2flag = True
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_ADD2_NAME, 202, C.ADDLIST_COLUMN_ADD2_SIZE, Nothing))
                    columns.Add(New ADOField("ORIGADD2", 202, C.ADDLIST_COLUMN_ADD2_SIZE, Nothing))
                End If
                If entriesWithMergedColumns(2) <> "" Then   ' new merged name1
                    columns.Add(New ADOField("NAME1", 202, 255, Nothing))
                    columns.Add(New ADOField("ORIGNAME1", 202, 255, Nothing))
                End If
                If entriesWithMergedColumns(3) <> "" Then   ' new merged name2
                    If Not workDb.DoesFieldExist("addlist", "NAME2") Then
                        columns.Add(New ADOField("NAME2", 202, 255, Nothing))
                        columns.Add(New ADOField("ORIGNAME2", 202, 255, Nothing))
                    End If
                End If
                If entriesWithMergedColumns(4) <> "" Then   ' new merged name3
                    If Not workDb.DoesFieldExist("addlist", "NAME3") Then
                        columns.Add(New ADOField("NAME3", 202, 255, Nothing))
                        columns.Add(New ADOField("ORIGNAME3", 202, 255, Nothing))
                    End If
                End If
                ' Every new table gets ADD and ADD2 with ORIG copies: taken from the input when
                ' mapped, otherwise added empty here.
                If add1flag = False Then
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_ADD_NAME, 202, C.ADDLIST_COLUMN_ADD_SIZE, Nothing))
                    columns.Add(New ADOField("ORIGADD", 202, C.ADDLIST_COLUMN_ADD_SIZE, Nothing))
                End If
                If add2flag = False Then
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_ADD2_NAME, 202, C.ADDLIST_COLUMN_ADD2_SIZE, Nothing))
                    columns.Add(New ADOField("ORIGADD2", 202, C.ADDLIST_COLUMN_ADD2_SIZE, Nothing))
                End If
                ' PCT input needs CITY. The blocks that follow make sure PROV or STATE and PC or
                ' ZIP exist whenever a combined field, a postal list or a PCT file will fill them,
                ' even without a mapped column.
                If inFileOption.PCTFileName <> "" Then
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_CITY_NAME, 202, C.ADDLIST_COLUMN_CITY_SIZE, Nothing))
                    columns.Add(New ADOField("ORIGCITY", 202, C.ADDLIST_COLUMN_CITY_SIZE, Nothing))
                    cityflag = True
                End If
                If (inFileOption.IsOneFieldCityProvPC Or inFileOption.PC_List Or inFileOption.IsOneFieldCityProv Or inFileOption.PCTFileName <> "") And Not provflag Then
                    If inFileOption.country = "US_DB" Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_STATE_NAME, 202, C.ADDLIST_COLUMN_STATE_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGSTATE", 202, C.ADDLIST_COLUMN_STATE_SIZE, Nothing))
                    Else
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_PROV_NAME, 202, C.ADDLIST_COLUMN_PROV_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGPROV", 202, C.ADDLIST_COLUMN_PROV_SIZE, Nothing))
                    End If
                    provflag = True
                End If
                ' A postal column is added when the code comes out of a combined field, when no
                ' postal column is mapped, or for PCT input.
                If inFileOption.IsOneFieldCityProvPC Or inFileOption.PC_List Or inFileOption.postalCodeColumn = "" Or inFileOption.PCTFileName <> "" Then
                    If inFileOption.country = "US_DB" Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_ZIP_NAME, 202, C.ADDLIST_COLUMN_ZIP_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGZIP", 202, C.ADDLIST_COLUMN_ZIP_SIZE, Nothing))
                    Else
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_PC_NAME, 202, C.ADDLIST_COLUMN_PC_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGPC", 202, C.ADDLIST_COLUMN_PC_SIZE, Nothing))
                    End If
                    pcflag = True
                End If
                ' Final fallbacks create any CITY, PROV/STATE or PC/ZIP column still missing, at
                ' standard sizes, so the loaders can write them in every job.
                If Not cityflag Then
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_CITY_NAME, 202, C.ADDLIST_COLUMN_CITY_SIZE, Nothing))
                    columns.Add(New ADOField("ORIGCITY", 202, C.ADDLIST_COLUMN_CITY_SIZE, Nothing))
                End If
                If Not provflag Then
                    If inFileOption.country = "US_DB" Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_STATE_NAME, 202, C.ADDLIST_COLUMN_STATE_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGSTATE", 202, C.ADDLIST_COLUMN_STATE_SIZE, Nothing))
                    Else
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_PROV_NAME, 202, C.ADDLIST_COLUMN_PROV_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGPROV", 202, C.ADDLIST_COLUMN_PROV_SIZE, Nothing))
                    End If
                End If
                If Not pcflag Then
                    If inFileOption.country = "US_DB" Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_ZIP_NAME, 202, C.ADDLIST_COLUMN_ZIP_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGZIP", 202, C.ADDLIST_COLUMN_ZIP_SIZE, Nothing))
                    Else
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_PC_NAME, 202, C.ADDLIST_COLUMN_PC_SIZE, Nothing))
                        columns.Add(New ADOField("ORIGPC", 202, C.ADDLIST_COLUMN_PC_SIZE, Nothing))
                    End If
                End If

                CP = "70"
                If countryflag = False Then
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_COUNTRY_NAME, 202, C.ADDLIST_COLUMN_COUNTRY_SIZE, Nothing))
                End If
                If String.IsNullOrEmpty(inFileOption.bagBunColumn) Then
                    columns.Add(New ADOField("BAGBUN", 202, 20, Nothing))
                End If
                If String.IsNullOrEmpty(inFileOption.dmcColumn) Then
                    columns.Add(New ADOField("DMC", 202, 20, Nothing))
                End If
                ' Bookkeeping columns present in every job. The string arguments are defaults:
                ' Dupes, IsDupe and IsCommon start at "0", VALID at "U" and MERGEFILE at "1". Rows
                ' from an unmerged first file keep MERGEFILE 1, because loaders write fileMergeId
                ' only when MergeFlag is set.
                columns.Add(New ADOField("SORTEDID", 202, 9, Nothing))
                columns.Add(New ADOField("ListOrder", 3, 0, Nothing))
                columns.Add(New ADOField("Dupes", 3, 0, "0"))
                columns.Add(New ADOField("IsDupe", 11, 0, "0"))
                columns.Add(New ADOField("IsCommon", 11, 0, "0"))
                columns.Add(New ADOField(C.ADDLIST_COLUMN_CORRECT_NAME, 202, C.ADDLIST_COLUMN_CORRECT_SIZE, Nothing))
                columns.Add(New ADOField(C.ADDLIST_COLUMN_CORRECT_TEXT_NAME, 202, C.ADDLIST_COLUMN_CORRECT_TEXT_SIZE, Nothing))
                columns.Add(New ADOField(C.ADDLIST_COLUMN_VALID_NAME, 202, C.ADDLIST_COLUMN_VALID_SIZE, "U"))
                columns.Add(New ADOField("MERGEFILE", 3, 0, "1"))
                columns.Add(New ADOField(C.ADDLIST_COLUMN_ADDTYPE_NAME, 202, C.ADDLIST_COLUMN_ADDTYPE_SIZE, Nothing))
                columns.Add(New ADOField("BREAKS", 202, 16, Nothing))
                CP = "80"

                ' The country-specific columns depend on inFileOption.country ("CA_DB", "US_DB" or
                ' "INT_DB"). The US block checks the flags gathered while mapping, so mapped
                ' columns are not defined twice.
                If inFileOption.country = "CA_DB" Then   ' for Canada only
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_IADDSTATUS_NAME, 202, C.ADDLIST_COLUMN_IADDSTATUS_SIZE, Nothing))
                    columns.Add(New ADOField("BUN", 3, 0, Nothing))
                    columns.Add(New ADOField("BUNTYPE", 202, 10, Nothing))
                    columns.Add(New ADOField("BAG", 3, 0, Nothing))
                    columns.Add(New ADOField("LANG", 202, 1, Nothing))
                    columns.Add(New ADOField("OEL", 202, 50, Nothing))
                    columns.Add(New ADOField("PRICE", 202, 10, Nothing))
                    columns.Add(New ADOField("ADD_LOCALE", 202, 1, "U"))
                    columns.Add(New ADOField("NCOA", 202, 3, Nothing))
                    columns.Add(New ADOField("DNM_CODES", 202, 2, Nothing))
                    columns.Add(New ADOField("MVUP_CODES", 202, 6, Nothing))
                    columns.Add(New ADOField("FLG_GEOLAT", 202, 16, "0"))
                    columns.Add(New ADOField("FLG_GEOLONG", 202, 16, "0"))
                    columns.Add(New ADOField("FLG_NEARESTPC", 202, 16, Nothing))
                    columns.Add(New ADOField("FLG_DISTANCE", 5, 0, "0"))
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_FLG_TIMEZONE_NAME, 202, C.ADDLIST_COLUMN_FLG_TIMEZONE_SIZE, Nothing))
                    columns.Add(New ADOField("CA_WEIGHT_G", 5, 0, Nothing))
                    columns.Add(New ADOField("CA_THICKNESS_MM", 5, 0, Nothing))
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_BARCODE_NAME, 202, C.ADDLIST_COLUMN_BARCODE_SIZE, Nothing))
                ElseIf inFileOption.country = "US_DB" Then
                    ' US Only
                    If Not zip9flag Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_ZIP_9_NAME, 202, C.ADDLIST_COLUMN_ZIP_9_SIZE, Nothing))
                    End If
                    If Not zip4flag Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_ZIP_4_NAME, 202, C.ADDLIST_COLUMN_ZIP_4_SIZE, Nothing))
                    End If
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_LACS_NAME, 202, C.ADDLIST_COLUMN_LACS_SIZE, Nothing))
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_DPV_NAME, 202, C.ADDLIST_COLUMN_DPV_SIZE, Nothing))
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_SUITELINK_NAME, 202, C.ADDLIST_COLUMN_SUITELINK_SIZE, Nothing))
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_DEFAULT_NAME, 202, C.ADDLIST_COLUMN_DEFAULT_SIZE, Nothing))
                    If Not firmNameHeaderFound Then
                        columns.Add(New ADOField("ORIGFIRM_NAME", 202, C.ADDLIST_COLUMN_FIRM_NAME_SIZE, Nothing))
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_FIRM_NAME_NAME, 202, C.ADDLIST_COLUMN_FIRM_NAME_SIZE, Nothing))
                    End If
                    columns.Add(New ADOField("FLGFIRMINDEX", 3, 0, "0"))
                    columns.Add(New ADOField("FLGFIRMCOUNT", 3, 0, "0"))
                    If Not deliveryFlag Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_DELIVERY_POINT_NAME, 202, C.ADDLIST_COLUMN_DELIVERY_POINT_SIZE, Nothing))
                    End If
                    If Not carrierflag Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_CARRIER_ROUTE_NAME, 202, C.ADDLIST_COLUMN_CARRIER_ROUTE_SIZE, Nothing))
                    End If
                    If Not elotFlag Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_ELOT_NAME, 202, C.ADDLIST_COLUMN_ELOT_SIZE, Nothing))
                    End If
                    If Not walkFlag Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_WALK_NAME, 202, C.ADDLIST_COLUMN_WALK_SIZE, Nothing))
                    End If
                    If Not countyFlag Then
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_COUNTY_CODE_NAME, 202, C.ADDLIST_COLUMN_COUNTY_CODE_SIZE, Nothing))
                    End If

                    columns.Add(New ADOField("US_WEIGHT_OZ", 5, 0, Nothing))
                    columns.Add(New ADOField("US_THICKNESS_IN", 5, 0, Nothing))
                    If Not urbanizationFlag Then
                        columns.Add(New ADOField("ORIGURBANIZATION", 202, C.ADDLIST_COLUMN_URBANIZATION_SIZE, Nothing))
                        columns.Add(New ADOField(C.ADDLIST_COLUMN_URBANIZATION_NAME, 202, C.ADDLIST_COLUMN_URBANIZATION_SIZE, Nothing))
                    End If
                    columns.Add(New ADOField("BundleNum", 3, 0, Nothing))
                    columns.Add(New ADOField("JobDetailsID", 3, 0, "1"))
                    columns.Add(New ADOField("TRAY_NUM", 3, 0, Nothing))
                    columns.Add(New ADOField("Price", 5, 0, Nothing))
                    columns.Add(New ADOField("Piece_Price", 5, 0, Nothing))
                    columns.Add(New ADOField("Pound_Price", 5, 0, Nothing))
                    columns.Add(New ADOField("Zone", 202, 5, Nothing))
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_BARCODE_NAME, 202, C.ADDLIST_COLUMN_BARCODE_SIZE, Nothing))
                    columns.Add(New ADOField("USPS_IMB_SERIAL", 202, 9, Nothing))
                    columns.Add(New ADOField("Keyline", 202, 50, Nothing))
                    columns.Add(New ADOField("OEL", 202, 254, Nothing))
                    columns.Add(New ADOField("bundleSortNumber", 3, 0, Nothing))
                    columns.Add(New ADOField("containerSortNumber", 3, 0, Nothing))
                    columns.Add(New ADOField("RATE_CODE", 202, 55, Nothing))
                    columns.Add(New ADOField("Rate_Code_Entry_Point", 202, 55, Nothing))
                    columns.Add(New ADOField("Rate_Level", 202, 55, Nothing))
                    columns.Add(New ADOField("QUALID", 3, 0, Nothing))
                    If Not resbusFlag Then
                        columns.Add(New ADOField("RESBUS", 202, 1, Nothing))
                    End If

                ElseIf inFileOption.country = "INT_DB" Then
                    columns.Add(New ADOField("IADDSTATUS", 202, 10, Nothing))
                End If
                ' iAddressID is an autonumber counter and the key passed to CreateTable;
                ' DoZip4Split uses it to address rows.
                columns.Add(New ADOField("iAddressID", 3, 0, Nothing) With {.Counter = True})
                columns.Add(New ADOField("PALLET", 3, 0, Nothing))
                columns.Add(New ADOField("STREETNUMBER", 202, 10, Nothing))
                columns.Add(New ADOField("STREETNAME", 202, 30, Nothing))
                columns.Add(New ADOField("STREETTYPE", 202, 6, Nothing))
                columns.Add(New ADOField("STREETDIR", 202, 2, Nothing))
                columns.Add(New ADOField("SUITE", 202, 6, Nothing))
                If inFileOption.country = "US_DB" Then
                    columns.Add(New ADOField(C.ADDLIST_COLUMN_POBOXTYPE_NAME, 202, C.ADDLIST_COLUMN_POBOXTYPE_SIZE, Nothing))
                End If
                columns.Add(New ADOField(C.ADDLIST_COLUMN_POBOXNUMBER_NAME, 202, C.ADDLIST_COLUMN_POBOXNUMBER_SIZE, Nothing))
                columns.Add(New ADOField("RRNUMBER", 202, 10, Nothing))
                columns.Add(New ADOField(C.ADDLIST_COLUMN_STATUS_NAME, 202, C.ADDLIST_COLUMN_STATUS_SIZE, Nothing))
                columns.Add(New ADOField(C.ADDLIST_COLUMN_COMMENT_NAME, 202, C.ADDLIST_COLUMN_COMMENT_SIZE, Nothing))
                columns.Add(New ADOField("ADD_EXTRA", 202, 255, Nothing))
                workDb.CreateTable("addlist", columns, "iAddressID")


                ' Dupes, ListOrder and BAGBUN are indexed for every country. The postal index uses
                ' the column name in use: ZIP for US jobs, PC for the others, and Canadian jobs
                ' also index their lookup code columns.
                workDb.CreateIndex("addlist", "Dupes", "", False)
                workDb.CreateIndex("addlist", "ListOrder", "", False)
                workDb.CreateIndex("addlist", "BAGBUN", "", False)

                CP = "90"

                Select Case inFileOption.country
                    Case "CA_DB"
                        workDb.CreateIndex("addlist", "PC", "", False)
                        workDb.CreateIndex("addlist", "NCOA", "", False)
                        workDb.CreateIndex("addlist", "DNM_CODES", "", False)
                        workDb.CreateIndex("addlist", "MVUP_CODES", "", False)
                    Case "US_DB"
                        workDb.CreateIndex("addlist", "ZIP", "", False)
                    Case "INT_DB"
                        workDb.CreateIndex("addlist", "PC", "", False)
                End Select

                ' The same list object is reused for each helper table, so it is cleared before
                ' each new definition.
                columns.Clear()
                columns.Add(New ADOField("ID", 3, 0, Nothing))
                columns.Add(New ADOField("User", 202, 30, Nothing))
                ' The DateTime default is the date the work file was built, fixed as a yyyy-MM-dd
                ' string, not a value worked out per row.
                columns.Add(New ADOField("DateTime", 7, 0, Now.ToString("yyyy-MM-dd")))
                columns.Add(New ADOField("Field", 202, 30, Nothing))
                columns.Add(New ADOField("OldValue", 202, 255, Nothing))
                columns.Add(New ADOField("NewValue", 202, 255, Nothing))
                columns.Add(New ADOField("ActionTaken", 202, 55, Nothing))
                workDb.CreateTable("Audit", columns, Nothing)

                columns.Clear()
                columns.Add(New ADOField("Idx", 202, 255, Nothing))
                columns.Add(New ADOField("Value", 202, 255, Nothing))
                workDb.CreateTable("Save", columns, Nothing)

                columns.Clear()
                columns.Add(New ADOField("REPORT", 202, 40, Nothing))
                columns.Add(New ADOField("TITLE", 202, 60, Nothing))
                columns.Add(New ADOField("PDF", 202, 60, Nothing))
                workDb.CreateTable("ReportInfo", columns, Nothing)
                CP = "100"

                columns.Clear()
                columns.Add(New ADOField("Summary", 203, 10000, Nothing))
                workDb.CreateTable("USSortSummary", columns, Nothing)

                columns.Clear()
                columns.Add(New ADOField("FileID", 3, 0, Nothing))
                columns.Add(New ADOField("Matches", 3, 0, Nothing))
                columns.Add(New ADOField("Nixies", 3, 0, Nothing))
                columns.Add(New ADOField("NonMatches", 3, 0, Nothing))
                columns.Add(New ADOField("UnMatchables", 3, 0, Nothing))
                columns.Add(New ADOField("RunDate", 7, 0, Nothing))
                workDb.CreateTable("NCOAStatistics", columns, Nothing)

                ' mergeFileNames is created with direct SQL rather than the column list; removed
                ' defaults to 0 and cannot be null.
                workDb.Execute("CREATE TABLE mergeFileNames (fileNumber long, fileName varchar(255), removed BIT DEFAULT 0 NOT NULL)")

            End Using
            ' Leaving the Using block closes the OLE connection. The same file is reopened through
            ' ADO because every loader below takes a DBADO.
            db = DBADO.OpenDatabase(ImpFile.WorkName, DBADO.DatabaseTypeEnum.Access2000, False, "")

inputValues:
            ' We now go into the actual database not the 
            ' temp one and actually input the values
            ' just creating the file, now inputting.
            Dim s As String
            Dim SConnect As String

            ' Loader choice: Canadian PCT files go to the PCT readers, and ODBC, dBase and FoxPro
            ' sources to InputValsODBC. Inputs needing per-value work go to the row-by-row
            ' InputVals: combined city fields, postal lists, special Excel fields, ACE-only or
            ' Access 97 sources, or all-text mode. Everything else goes to the bulk InputValsFast.
            SConnect = inFileOption.GetSConnect()
            If inFileOption.PCTFileName <> "" And inFileOption.country = "CA_DB" Then
                If inFileOption.PCTFileType = "NEIGHBOURHOOD" Then
                    s = InputPCTFileNeighbourhood(db, inFileOption.PCTFileName)
                    ' A non-empty return from the neighbourhood reader counts as failure: the job
                    ' is closed and False returned.
                    If Not String.IsNullOrWhiteSpace(s) Then
                        IAddressMessage(Nothing, MessageType.mtFatal, errorMessage, Lt("Invalid PCT Facility Walk File"))
                        Close_Job()
                        Return False
                    End If
                Else
                    InputPCTFileCPC(db, inFileOption.PCTFileName)
                    ImpFile.PCTMode = True
                End If
            Else
                If Not String.IsNullOrEmpty(SConnect) Then
                    ' Connection strings starting with ODBC or DSN=, or naming Dbase or FoxPro, go
                    ' to InputValsODBC. The GoTo then skips the other loaders and goes straight to
                    ' the import-error check.
                    If SConnect.StartsWith("ODBC") OrElse SConnect.StartsWith("DSN=") OrElse SConnect.Contains("Dbase") OrElse SConnect.Contains("FoxPro") Then
                        InputValsODBC(db, inFileOption, entriesWithMergedColumns, maxFields, ImpFile.mergedFiles.GetNextMergeID)
                        GoTo jumpToSearchRenameMerge
                    End If
                End If
                If inFileOption.IsOneFieldCityProvPC OrElse inFileOption.PC_List OrElse inFileOption.IsOneFieldCityProv OrElse excelSpecialFieldLoaded OrElse
                   ImpFile.dbADO.IsACEOnly OrElse inFileOption.inputFileTypeFromSignature = "Microsoft Access 97" OrElse inFileOption.allFieldsAsText Then

                    InputVals(db, inFileOption, entriesWithMergedColumns, maxFields, ImpFile.mergedFiles.GetNextMergeID)
                Else
                    ' globalTableNameVariable is passed ByRef, so a "$" that InputValsFast appends
                    ' to an Excel sheet name stays in it afterwards.
                    InputValsFast(globalTableNameVariable, db, inFileOption, entriesWithMergedColumns, maxFields, ImpFile.mergedFiles.GetNextMergeID)
                End If

            End If
jumpToSearchRenameMerge:

            ' If the work file has this error table, the bulk import recorded row errors. Its
            ' presence alone cancels the job; when it holds rows, up to three are quoted in the
            ' message.
            If db.DoesTableExist("addlist$_ImportErrors") Then
                Dim count As Long = db.getCountFromSSQL("Select count(*) from [addlist$_ImportErrors]")
                Dim msg As String = Lt("An import error occurred while loading your file.") & Environment.NewLine
                If count > 0 Then
                    msg &= Lt("During import") & Le(" ") & count & Le(" ") & Lt("errors occurred.") & Environment.NewLine & Lt("Examples of the errors to follow:") & Environment.NewLine

                    Dim errorTable As DataTable = db.GetDataTable("select top 3 Error, Field, [row] from [addlist$_ImportErrors]")

                    If errorTable.Rows.Count > 0 Then
                        For Each row As DataRow In errorTable.Rows
                            msg &= Le("Error:""") & row("Error").ToString() & Le(""" Column:""") & row("field").ToString() & Le(""" row:""") & row("row").ToString() & Le("""") & Environment.NewLine

                        Next
                    End If
                End If
                msg &= Environment.NewLine & Lt("This job will be cancelled. Please investigate the errors reported above and try again.")
                IAddressMessage(Nothing, MessageType.mtFatal, msg, Lt("Job in an invalid state."))

                Close_Job()
                Return False
            End If
            ' Null or blank VALID values are set to "U", the same value the column default gives
            ' new rows.
            db.Execute(String.Format("UPDATE {0} SET VALID='U' WHERE VALID is NULL or VALID =''", "addlist"))
            CP = "110"
            excelSpecialFieldLoaded = False
            If inFileOption.country = "US_DB" Then
                Dim sql As String = ""
                ' Factors are written with the invariant culture, so the SQL always uses "." as
                ' the decimal separator. A weight factor of 0.0625 gives
                ' "[US_WEIGHT_OZ]=[US_WEIGHT_OZ]*0.0625". Two factors are joined with ", " into
                ' one UPDATE, and a factor of exactly 1 adds nothing.
                If inFileOption.US_WeightMultiplyFactor <> 1 Then
                    sql &= "[US_WEIGHT_OZ]=[US_WEIGHT_OZ]*" & Convert.ToString(inFileOption.US_WeightMultiplyFactor, System.Globalization.CultureInfo.InvariantCulture)
                End If

                If inFileOption.US_ThicknessMultiplyFactor <> 1 Then
                    If sql <> "" Then sql &= ", "
                    sql &= "[US_THICKNESS_IN]=[US_THICKNESS_IN]*" & Convert.ToString(inFileOption.US_ThicknessMultiplyFactor, System.Globalization.CultureInfo.InvariantCulture)
                End If

                If Not sql = "" Then
                    sql = "UPDATE addlist SET " & sql
                    db.Execute(sql)
                End If
            End If
            ' Both the ADO connection and the source are closed before DoZip4Split opens its own
            ' OLE connection to the same work file.
            db.Close()
            ImpFile.CloseADO()
            If inFileOption.country = "US_DB" Then
                ' ImpFile.recordcount still holds the earlier count here and only scales
                ' DoZip4Split's progress display; it is recounted from addlist just below.
                DoZip4Split(DBnameTemp, ImpFile.recordcount)
            End If
            CP = "130"
            ' The work file is reopened as ImpFile.DbTemp. After this, recordcount reflects the
            ' rows actually in addlist, and ImpFile.Rstemp is left open on that table.
            ImpFile.DbTemp = DBADO.OpenDatabase(DBnameTemp)
            CreateCurrentVersionTable()
            Dim countRs As ADODB.Recordset = Nothing
            countRs = ImpFile.DbTemp.OpenForwardOnly("SELECT count(*) FROM addlist")
            ImpFile.recordcount = FVIADODB(countRs.Fields(0), 0)
            countRs.Close()
            countRs = Nothing
            CP = "120"
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)

            CloseSchema()
            UnsetPBar()
            sw.Stop()
            D.FileLog(D.LOG_FILE_STOPWATCH, "Exit CreateDBV5:" & sw.Elapsed.ToString())
            Return True

        Catch ex As Exception
            excelSpecialFieldLoaded = False
            ' HResult 3190 gets its own message about the number of columns; any other error is
            ' reported with the current checkpoint CP. Either way the function returns False.
            If ex.HResult = 3190 Then
                db.Close()
                UnsetPBar()
                IAddressMessage(Nothing, MessageType.mtFatal, Lt("Unable load file. The file has more columns than we can support"), Lt("Unload to load file"))
            Else
                GenericException(ex, "IADD:2097", CP)
                CloseSchema()
            End If
        Finally
            ' db is Nothing when the failure came before any database was opened.
            If db IsNot Nothing Then db.Close()
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Row-by-row loader. For each source row it adds one addlist row, writes each mapped column
    ''' with the conversion its target type needs, splits combined city fields, fills the merged
    ''' columns, and updates. The merge slots are parsed once into mergeLines before the loop.
    ''' Exceptions are reported and then rethrown to CreateDBV5.
    ''' </summary>
    Public Sub InputVals(ByRef db As DBADO, ByVal inFileOption As InputFileOptions, ByRef entriesWithMergedColumns() As String, ByVal maxFields As Integer, ByVal fileMergeId As Integer)

        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        sw.Reset()
        sw.Start()

        Dim rs As ADODB.Recordset = Nothing
        Dim i As Integer
        Dim n As String
        Dim oldTime As String
        Dim city As String, prov As String, pc As String
        Dim fieldText As String
        Dim service As String = ""
        Dim service2 As String = ""
        Dim mergeLines As New List(Of MergeFields)
        Dim regex As New Regex(MERGEREGEX, RegexOptions.None)

        ' Change the MDF database into a file status .......
        Setup_Disable()

        ' Each merge slot is parsed once, with brackets removed: "[FIRST],[LAST]" in slot 2
        ' becomes MergeFields(2, {"FIRST","LAST"}). An empty slot gives zero matches and is left
        ' out.
        For i = 0 To entriesWithMergedColumns.Length - 1
            Dim e As System.Text.RegularExpressions.MatchCollection = regex.Matches(entriesWithMergedColumns(i).Trim)
            Dim fields(e.Count - 1) As String
            For e1 = 0 To e.Count - 1
                fields(e1) = e(e1).Value.Trim().Replace("[", "").Replace("]", "")
            Next
            If fields.Count > 0 Then mergeLines.Add(New MergeFields(i, fields))
        Next i

        Try
            rs = db.OpenTable("addlist", False, False)

            ' Moving to the last row and back leaves the source cursor on its first row before
            ' values are read.
            ImpFile.rsADO.MoveLast()
            ImpFile.rsADO.MoveFirst()
            INDICATORS(True, False, True, Lt("Inputting Values") & ": 0%", 0)
            Application.DoEvents()

            ' i is subtracted from the row count for the loop bound. Normally the loop runs
            ' recordcount rows, 0 to recordcount−1. With a special Excel field on the first file
            ' it runs one fewer, for example 499 rows out of 500.
            i = 1
            If (excelSpecialFieldLoaded = True And ImpFile.mergedFiles.GetLastMergeID <= 1) Then
                i = i + 1
            End If

            oldTime = TimeOfDay
            For Reading1 = 0 To ImpFile.recordcount - i
                rs.AddNew()
                ' Progress is redrawn only when the time-of-day string changes, so large files are
                ' not slowed by repainting. The percentage is Reading1 over recordcount: 250 of
                ' 1000 shows 25%.
                If oldTime <> TimeOfDay Then
                    INDICATORS(True, False, True, Lt("Inputting Values") & ": " & CStr(CShort(Reading1 / ImpFile.recordcount * 100)) & "%", CInt(Reading1 / ImpFile.recordcount * 100))
                    oldTime = TimeOfDay
                End If

                ' The empty first branch lets every field other than PROV, STATE, PC and ZIP
                ' through. Those four are skipped when a combined CITY field or a postal list
                ' supplies them.
                For counter As Integer = 0 To maxFields
                    If MapFields(counter) <> "PROV" AndAlso MapFields(counter) <> "STATE" AndAlso MapFields(counter) <> "PC" AndAlso MapFields(counter) <> "ZIP" Then  ' Need to do PROV before CITY
                    ElseIf inFileOption.IsOneFieldCityProvPC Or inFileOption.PC_List Then
                        Continue For
                    End If
                    ' The CITY column carries the combined text, and a failed split leaves the
                    ' whole text in city. For a postal list the value is the postal code itself,
                    ' and city stays empty.
                    If (MapFields(counter) = "CITY" And (inFileOption.IsOneFieldCityProv Or inFileOption.IsOneFieldCityProvPC Or inFileOption.PC_List)) Then
                        prov = "" : city = "" : pc = "" : service = "" : service2 = ""
                        n = TrimS(FVSADODB(ImpFile.rsADO.Fields(counter)))
                        If inFileOption.IsOneFieldCityProvPC Then
                            If inFileOption.country = "US_DB" Then
                                If Not US_SplitCityStateZip(n, city, service, service2) Then
                                    city = n
                                End If
                            Else
                                If Not CA_SplitCityProvPC(n, city, prov, pc) Then
                                    city = n
                                End If
                            End If
                        ElseIf inFileOption.IsOneFieldCityProv Then
                            If inFileOption.country = "US_DB" Then
                                If Not US_SplitCityState(n, city, service) Then
                                    city = n
                                End If
                            Else
                                If Not CA_SplitCityProv(n, city, prov) Then
                                    city = n
                                End If
                            End If
                        ElseIf inFileOption.PC_List Then
                            If inFileOption.country = "US_DB" Then
                                service2 = n
                            Else
                                pc = n
                            End If
                        End If

                        ' Every combined mode writes CITY and PROV or STATE, both main and ORIG.
                        ' Postal columns are written only in the modes that carry a postal code.
                        rs.Fields("ORIGCITY").Value = city.Trim
                        rs.Fields("CITY").Value = city.Trim
                        If inFileOption.country = "US_DB" Then
                            rs.Fields("ORIGSTATE").Value = service.Trim
                            rs.Fields("STATE").Value = service.Trim
                        Else
                            rs.Fields("ORIGPROV").Value = prov.Trim
                            rs.Fields("PROV").Value = prov.Trim
                        End If
                        If inFileOption.IsOneFieldCityProvPC Or inFileOption.PC_List Then
                            If inFileOption.country = "US_DB" Then
                                rs.Fields("ORIGZIP").Value = service2.Trim
                                rs.Fields("ZIP").Value = service2.Trim
                            Else
                                rs.Fields("ORIGPC").Value = pc.Trim
                                rs.Fields("PC").Value = pc.Trim
                            End If
                        End If
                    Else
                        ' Postal codes are copied trimmed into both the main and the ORIG column,
                        ' with no conversion.
                        If MapFields(counter) = "PC" Or MapFields(counter) = "ZIP" Then   ' postal code issue
                            rs.Fields("ORIG" & MapFields(counter)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter)).Trim
                            rs.Fields(MapFields(counter)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter)).Trim
                        ElseIf MapFields(counter) = "USER_LANG" Then
                            rs.Fields("ORIG" & MapFields(counter)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter)).Trim
                            ' Language values are compared case-insensitively with the configured
                            ' symbols and stored as "E", "F" or "U"; the ORIG column keeps the raw
                            ' text.
                            If FVSADODB(ImpFile.Rstemp.Fields(counter)).ToUpper = inFileOption.englishSymbol.ToUpper Then
                                rs.Fields(MapFields(counter)).Value = "E"
                            ElseIf FVSADODB(ImpFile.Rstemp.Fields(counter)).ToUpper = inFileOption.frenchSymbol.ToUpper Then
                                rs.Fields(MapFields(counter)).Value = "F"
                            Else
                                rs.Fields(MapFields(counter)).Value = "U"
                            End If
                        Else
                            ' The target column's type decides the conversion: numbers go through
                            ' GetAnyNumber on the right-trimmed text, dates through FVDateADODB,
                            ' anything else as trimmed text.
                            If DBADO.IsColumnNumeric(rs.Fields(MapFields(counter)).Type) Then
                                rs.Fields(MapFields(counter)).Value = GetAnyNumber(RTrim(FVSADODB(ImpFile.Rstemp.Fields(counter))))
                            ElseIf DBADO.IsColumnDate(rs.Fields(MapFields(counter)).Type) Then
                                rs.Fields(MapFields(counter)).Value = FVDateADODB(ImpFile.Rstemp.Fields(counter))

                            Else
                                rs.Fields(MapFields(counter)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter)).Trim
                            End If
                            ' These fields also get an ORIG copy of the trimmed raw value,
                            ' matching the ORIG columns CreateDBV5 created for them.
                            If MapFields(counter) = "NAME1" Or MapFields(counter) = "NAME2" Or MapFields(counter) = "NAME3" Or
                                MapFields(counter) = "FNAM" Or MapFields(counter) = "LNAM" Or
                                MapFields(counter) = "ADD" Or MapFields(counter) = "ADD2" Or MapFields(counter) = "CITY" _
                                Or MapFields(counter) = "PROV" Or MapFields(counter) = "STATE" Or MapFields(counter) = "COUNTRY" _
                                Or MapFields(counter) = "FIRM_NAME" Or MapFields(counter) = "URBANIZATION" Or MapFields(counter) = "DELIVERY_POINT" Or MapFields(counter) = "CARRIER_ROUTE" _
                                Or MapFields(counter) = "ZIP_4" Then
                                rs.Fields("ORIG" & MapFields(counter)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter)).Trim
                            End If
                        End If
                    End If

                    ' Automate
                    If typeAutomate.Automation_ON = False Then
                        If counter = maxFields Then Exit For
                    End If

                Next counter
                ' Merged columns are filled after the mapped ones, so a merge slot overwrites any
                ' mapped value in the same target column before Update.
                For Counter2 As Integer = 0 To mergeLines.Count - 1 'mergeLines 'indx 0 to 4
                    fieldText = ""
                    For Fields As Integer = 0 To mergeLines(Counter2).Fields.Length - 1
                        Try
                            ' Values are joined with single spaces. For "Ann" and " Lee " the text
                            ' becomes " Ann", then "Ann Lee", and the final Trim removes any
                            ' leading space. An empty value adds only a space, which the next Trim
                            ' drops.
                            fieldText = fieldText.Trim & " " & FVSADODB(ImpFile.Rstemp.Fields(mergeLines(Counter2).Fields(Fields))).Trim    ' The Merge Fields
                        Catch exA As Exception
                            ' A name the recordset cannot find is retried with each "." replaced
                            ' by "#". Any other lookup error leaves that field out of the merged
                            ' text without a message.
                            If exA.Message.StartsWith("Item cannot be found in the collection") Then
                                fieldText = fieldText.Trim & " " & FVSADODB(ImpFile.Rstemp.Fields(mergeLines(Counter2).Fields(Fields).Replace(".", "#"))).Trim
                            End If
                        End Try

                    Next Fields
                    fieldText = fieldText.Trim
                    rs.Fields(MergelookupName(mergeLines(Counter2).Index)).Value = fieldText
                    rs.Fields("ORIG" & MergelookupName(mergeLines(Counter2).Index)).Value = fieldText
                Next Counter2
                ' MERGEFILE keeps its column default unless this load is a merge, in which case
                ' the row records fileMergeId.
                If MergeFlag Then rs.Fields("MERGEFILE").Value = fileMergeId
                rs.Update()
                ImpFile.rsADO.MoveNext()

                ' Stops at the source's end even if recordcount was larger: setting Reading1 to
                ' recordcount puts it past the loop's upper bound.
                If ImpFile.rsADO.EOF Then
                    ' Automate
                    Reading1 = ImpFile.recordcount
                End If
            Next Reading1
            INDICATORS(False, False, True, Lt("Inputting Values Complete") & ": 100%", 0)

        Catch ex As Exception
            GenericException(ex, Le("IADD:2358"))
            Throw
        Finally
            If rs IsNot Nothing Then
                Try
                    rs.Close()
                Catch exa As Exception
                Finally
                    rs = Nothing
                End Try
            End If
            INDICATORS(False, False, False, "", 0)
            sw.Stop()
            D.FileLog(D.LOG_FILE_STOPWATCH, "InputVals:" & sw.Elapsed.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Bulk loader. It builds matching target and source column lists from MapFields and the merge
    ''' slots, then loads every row with one INSERT INTO addlist … SELECT. The source is named by a
    ''' bracketed connection in the FROM clause. Language codes are converted afterwards with UPDATE
    ''' statements. tableName is ByRef and may gain a "$" suffix on retry.
    ''' </summary>
    Public Sub InputValsFast(ByRef tableName As String, ByRef db As DBADO, ByVal inFileOption As InputFileOptions, ByRef entriesWithMergedColumns() As String, ByVal maxFields As Integer, ByVal fileMergeId As Integer)

        D.FileLog(D.LOG_FILE_STOPWATCH, "Enter InputValsFast:")
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        sw.Reset()
        sw.Start()

        Dim i As Integer
        Dim columnsSQL As String = ""
        Dim inputSQL As String = ""
        Dim mergedInput As String = ""
        Dim rs As ADODB.Recordset = Nothing
        Dim dbPath As String = ImpFile.dbADO.Name
        Dim SConnect As String = ""
        Dim hasOrigUserLang As Boolean
        Dim regex As New Regex(MERGEREGEX, RegexOptions.None)

        ' Change the MDF database into a file status .......
        MovePBarCaption(0, Lt("Loading Database Information..."))
        hasOrigUserLang = False
        Application.DoEvents()

        Try
            rs = db.OpenTable("addlist", False, False)
            ' inputSQL and columnsSQL are built in step, one entry each per target, so the nth
            ' source expression fills the nth addlist column. Any change must keep both lists in
            ' the same order.
            For i = 0 To ImpFile.rsADO.Fields.Count - 1
                ' load existing fields into a string - INFIELD 
                If MapFields(i) <> "" Then
                    ' String columns of size 255 from MDB sources are wrapped in trim(), so spaces
                    ' at either end are removed during the insert.
                    If inFileOption.InputFile.EndsWith("MDB", StringComparison.CurrentCultureIgnoreCase) And DBADO.IsColumnString(ImpFile.rsADO.Fields(i).Type) And ImpFile.rsADO.Fields(i).DefinedSize = 255 Then
                        columnsSQL = columnsSQL & ", trim([" & ImpFile.rsADO.Fields(i).Name & "])"
                    Else
                        columnsSQL = columnsSQL & ", [" & ImpFile.rsADO.Fields(i).Name & "]"
                    End If
                    inputSQL = inputSQL & ", [" & MapFields(i) & "]"
                    If MapFields(i) = "NAME1" Or MapFields(i) = "NAME2" Or MapFields(i) = "NAME3" Or
                        MapFields(i) = "FNAM" Or MapFields(i) = "LNAM" Or
                            MapFields(i) = "ADD" Or MapFields(i) = "ADD2" Or MapFields(i) = "CITY" Or
                            MapFields(i) = "PROV" Or MapFields(i) = "STATE" Or MapFields(i) = "PC" Or MapFields(i) = "ZIP" Or
                            MapFields(i) = "USER_LANG" Or MapFields(i) = "COUNTRY" Or MapFields(i) = "FIRM_NAME" Or
                        MapFields(i) = "DELIVERY_POINT" Or MapFields(i) = "CARRIER_ROUTE" Or MapFields(i) = "ZIP_4" Then
                        ' The same source column is selected a second time to fill its ORIG copy.
                        inputSQL = inputSQL & ", [ORIG" & MapFields(i) & "]"
                        If ImpFile.filename.EndsWith("MDB", StringComparison.CurrentCultureIgnoreCase) And DBADO.IsColumnString(ImpFile.rsADO.Fields(i).Type) And ImpFile.rsADO.Fields(i).DefinedSize = 255 Then
                            columnsSQL = columnsSQL & ", trim([" & ImpFile.rsADO.Fields(i).Name & "])"
                        Else
                            columnsSQL = columnsSQL & ", [" & ImpFile.rsADO.Fields(i).Name & "]"
                        End If
                    End If
                    If MapFields(i) = "USER_LANG" Then
                        hasOrigUserLang = True
                    End If
                End If

                ' Automate
                If typeAutomate.Automation_ON = False Then
                    If i = maxFields Then Exit For
                End If

            Next i
            ' Each merge slot becomes an Access SQL expression. "[FIRST],[LAST]" turns into
            ' "trim([FIRST] & ' ' & [LAST])", and a third name wraps that expression again. The
            ' result fills both the target and its ORIG column.
            For i = 0 To entriesWithMergedColumns.Length - 1
                If entriesWithMergedColumns(i) = "" Then Continue For
                Dim e As System.Text.RegularExpressions.MatchCollection = regex.Matches(entriesWithMergedColumns(i).Trim)
                For c As Integer = 0 To e.Count - 1
                    If c = 0 Then
                        mergedInput = e(c).Value
                    Else
                        mergedInput = "trim(" & mergedInput & " & ' ' & " & e(c).Value & ")"
                    End If
                Next
                columnsSQL = columnsSQL & "," & mergedInput & "," & mergedInput
                inputSQL = inputSQL & ", [" & MergelookupName(i) & "], [ORIG" & MergelookupName(i) & "]"
            Next i
            ' Mid(…, 3) cuts off the leading ", " that the first entry added to each list.
            columnsSQL = Mid(columnsSQL, 3)
            inputSQL = Mid(inputSQL, 3)
            ' For merges, the file's id is added to the SELECT list as a literal, so every
            ' inserted row gets it in MERGEFILE.
            If MergeFlag = True Then
                inputSQL = inputSQL & ", MERGEFILE"
                columnsSQL = columnsSQL & ", " & CStr(fileMergeId)
            End If
        Finally
            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try

        Try
restartInsert:
            Try

                ' The source recordset is closed before the INSERT reads the same source directly.
                ImpFile.CloseADO()

                SConnect = inFileOption.GetSConnect()
                If SConnect = "" Then
                    If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                        ' An empty connect string means an Access source: the database path goes
                        ' into an "[MS Access;DATABASE=…;]" prefix and the named table is read.
                        ' When ImportOrderField is set, it is appended as ORDER BY so rows are
                        ' inserted in that order.
                        db.Execute("INSERT INTO addlist(" & inputSQL & ") SELECT " & columnsSQL & " from [MS Access;DATABASE=" & dbPath & ";].[" & tableName & "]")
                    Else
                        db.Execute("INSERT INTO addlist(" & inputSQL & ") SELECT " & columnsSQL & " from [MS Access;DATABASE=" & dbPath & ";].[" & tableName & "] ORDER BY " & inFileOption.ImportOrderField)
                    End If
                Else
                    If SConnect.Contains("Excel 12.0;") Or SConnect.Contains("Excel 5.0;") Or SConnect.Contains("Excel 4.0;") Or
                    SConnect.Contains("Excel 3.0;") Then
                        ' Excel connect strings get IMEX=1, so the driver reads columns of mixed
                        ' types as text.
                        SConnect = SConnect & "IMEX=1;"
                    End If
                    ' With an empty tableName, the input file's own name is used as the table.
                    If "" = tableName Then
                        If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                            db.Execute("INSERT INTO addlist(" & inputSQL & ") SELECT " & columnsSQL & " from [" & SConnect & "DATABASE=" & dbPath & ";].[" & Path.GetFileName(inFileOption.InputFile) & "]")
                        Else
                            db.Execute("INSERT INTO addlist(" & inputSQL & ") SELECT " & columnsSQL & " from [" & SConnect & "DATABASE=" & dbPath & ";].[" & Path.GetFileName(inFileOption.InputFile) & "] ORDER BY " & inFileOption.ImportOrderField)
                        End If
                    Else
                        ' isHeaderRow becomes HDR=yes or HDR=no in the connect string, telling the
                        ' driver whether the first row holds column names.
                        If inFileOption.isHeaderRow Then
                            If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                                db.Execute("INSERT INTO addlist(" & inputSQL & ") SELECT " & columnsSQL & " from [" & SConnect & "DATABASE=" & dbPath & ";HDR=yes;].[" & tableName & "]")
                            Else
                                db.Execute("INSERT INTO addlist(" & inputSQL & ") SELECT " & columnsSQL & " from [" & SConnect & "DATABASE=" & dbPath & ";HDR=yes;].[" & tableName & "] ORDER BY " & inFileOption.ImportOrderField)
                            End If
                        Else
                            If String.IsNullOrWhiteSpace(inFileOption.ImportOrderField) Then
                                db.Execute("INSERT INTO addlist(" & inputSQL & ") SELECT " & columnsSQL & " from [" & SConnect & "DATABASE=" & dbPath & ";HDR=no;].[" & tableName & "]")
                            Else
                                db.Execute("INSERT INTO addlist(" & inputSQL & ") SELECT " & columnsSQL & " from [" & SConnect & "DATABASE=" & dbPath & ";HDR=no;].[" & tableName & "] ORDER BY " & inFileOption.ImportOrderField)
                            End If
                        End If
                    End If
                End If
                ' Language codes are set after the insert. A row whose ORIG value equals the
                ' English symbol gets "E", one equal to the French symbol gets "F", and rows
                ' differing from both get "U". Quotes in the symbols are doubled, so a symbol such
                ' as E"N cannot end the SQL string early.
                If hasOrigUserLang Then
                    Dim englishSymbol As String = Replace(inFileOption.englishSymbol, """", """""")
                    Dim frenchSymbol As String = Replace(inFileOption.frenchSymbol, """", """""")
                    db.Execute("UPDATE addlist SET user_lang = ""E"" WHERE origuser_lang = """ & englishSymbol & """")
                    db.Execute("UPDATE addlist SET user_lang = ""F"" WHERE origuser_lang = """ & frenchSymbol & """")
                    db.Execute("UPDATE addlist SET user_lang = ""U"" WHERE origuser_lang <> """ & englishSymbol & """ AND origuser_lang <> """ & frenchSymbol & """")
                End If
                SetPBar(Lt("Resetting Database to Primary..."))
                Application.DoEvents()
            Catch ex As Exception
                If String.IsNullOrEmpty(tableName) Then tableName = ""
                ' A missing-object error on an Excel source whose table name lacks "$" is retried
                ' with "$" appended: "Sheet1" becomes "Sheet1$". After that the name contains "$",
                ' so this branch cannot run twice.
                If ex.Message.Contains("Make sure the object exists and that you spell its name and the path name correctly.") And
                    Not tableName.Contains("$") And (SConnect.Contains("Excel 12.0;") Or SConnect.Contains("Excel 5.0;") Or SConnect.Contains("Excel 4.0;") Or
                                                        SConnect.Contains("Excel 3.0;")) Then
                    ' we have an offending excel file in fast input mode (ADO Only) so look to add the $ to the table name and try again 
                    tableName &= "$"
                    GoTo restartInsert
                ElseIf ex.Message.Contains("Record is too large.") Then
                    If IAddressMessage(Err, MessageType.mtQuestionYesNo, "A record was detected in your input file that exceeds the limitations of iAddress." & Environment.NewLine & "Do you want to export details?", "Record too long") = MsgBoxResult.Yes Then
                        Dim saveFileDialog As New SaveFileDialog()
                        saveFileDialog.Title = Lt("Save Detail File")
                        saveFileDialog.Filter = "(*.txt)|*.txt"
                        saveFileDialog.InitialDirectory = GetUserOutputPath()
                        ' The save dialog repeats while the user declines to overwrite. No reopens
                        ' it, Cancel leaves the sub without a report, and Yes deletes the old file
                        ' first. An empty file name leaves the Try block without writing anything.
                        Do
                            saveFileDialog.ShowDialog()
                            If saveFileDialog.FileName = "" Then
                                '  dialog cancelled do not save a file:
                                Exit Try
                            End If
                            If IO.File.Exists(saveFileDialog.FileName) Then
                                Dim overwrite As MsgBoxResult = MsgBox(Lt("File already exists.") & Environment.NewLine & Lt("Overwrite?"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Lt("Overwrite"))
                                If overwrite = MsgBoxResult.No Then Continue Do
                                If overwrite = MsgBoxResult.Cancel Then
                                    '  do not save just exit
                                    Exit Sub
                                End If
                                Kill(saveFileDialog.FileName)
                                Exit Do
                            Else
                                Exit Do
                            End If
                        Loop
                        Dim longRecordDetails As String = FindLongRecords(db)
                        Dim iFileNum As Integer
                        iFileNum = FreeFile()
                        ' The report is written with the VB file functions; FreeFile supplies an
                        ' unused file number, and FileClose releases it.
                        FileOpen(iFileNum, saveFileDialog.FileName, OpenMode.Output)
                        PrintLine(iFileNum, longRecordDetails)
                        FileClose(iFileNum)
                    End If
                Else
                    ' Any other error is logged and rethrown to CreateDBV5.
                    GenericException(ex, "IADD:2329", Lt("Error occurred during import."))
                    Throw
                End If
            End Try
        Finally
            If rs IsNot Nothing Then
                Try
                    rs.Close()
                Catch ex As Exception
                End Try
            End If
            SetPBar(Lt("Resetting Database to Primary..."))
        End Try
        sw.Stop()
        D.FileLog(D.LOG_FILE_STOPWATCH, "Exit InputValsFast:" & sw.Elapsed.ToString())

    End Sub

    ''' <summary>
    ''' Row-by-row loader for ODBC, dBase and FoxPro sources, reading ImpFile.Rstemp. It first
    ''' classifies every mapped target column once into the FTYPE codes. Each row then writes values
    ''' by that class, splits combined city fields as InputVals does, and fills the merged slots.
    ''' numFields is the inclusive last column index.
    ''' </summary>
    Public Sub InputValsODBC(ByRef db As DBADO, ByVal inFileOption As InputFileOptions, ByRef entriesWithMergedColumns() As String, ByVal numFields As Integer, ByVal fileMergeId As Integer)

        Dim rs As ADODB.Recordset = Nothing
        Dim oldTime As String
        Dim fieldText As String
        Dim regex As New Regex(MERGEREGEX, RegexOptions.None)

        ' Change the MDF database into a file status .......
        Setup_Disable()
        Try
            rs = db.OpenTable("addlist", False, False)
            ImpFile.Rstemp.MoveLast()
            ImpFile.Rstemp.MoveFirst()
            INDICATORS(True, False, True, Lt("Inputting Values") & ": 0%", 0)
            Application.DoEvents()

            Dim service As String = ""
            Dim service2 As String = ""

            oldTime = TimeOfDay
            Dim numbers As New List(Of Integer)
            ' A column counts as string only when both the target and the source are text. A text
            ' target fed from a non-text source is FTYPE_UNKNOWN, so it goes through TrimS instead
            ' of being truncated.
            For counter As Integer = 0 To numFields
                If DBADO.IsColumnNumeric(rs.Fields(MapFields(counter)).Type) Then
                    numbers.Add(FTYPE_NUMERIC)
                ElseIf DBADO.IsColumnDate(rs.Fields(MapFields(counter)).Type) Then
                    numbers.Add(FTYPE_DATE)
                ElseIf DBADO.IsColumnBoolean(rs.Fields(MapFields(counter)).Type) Then
                    numbers.Add(FTYPE_BOOLEAN)
                ElseIf DBADO.IsColumnString(rs.Fields(MapFields(counter)).Type) AndAlso DBADO.IsColumnString(ImpFile.Rstemp.Fields(counter).Type) Then
                    numbers.Add(FTYPE_STRING)
                Else
                    numbers.Add(FTYPE_UNKNOWN)
                End If
            Next

            ' Runs exactly recordcount rows, moving ImpFile.Rstemp forward once per row.
            For counter As Integer = 0 To ImpFile.recordcount - 1
                rs.AddNew()
                If oldTime <> TimeOfDay Then
                    INDICATORS(True, False, True, Lt("Inputting Values") & ": " & CStr(CShort(counter / ImpFile.recordcount * 100)) & "%", CInt(counter / ImpFile.recordcount * 100))
                    Application.DoEvents()
                    oldTime = TimeOfDay
                End If

                For counter2 As Integer = 0 To numFields

                    ' As in InputVals, the empty branch lets every field through except PROV,
                    ' STATE, PC and ZIP, which are skipped when a combined CITY field or a postal
                    ' list supplies them.
                    If MapFields(counter2) <> "PROV" AndAlso MapFields(counter2) <> "PC" AndAlso MapFields(counter2) <> "STATE" AndAlso MapFields(counter2) <> "ZIP" Then
                    ElseIf inFileOption.IsOneFieldCityProvPC Or inFileOption.PC_List Then
                        Continue For
                    End If
                    If (MapFields(counter2) = "CITY" And (inFileOption.IsOneFieldCityProv Or inFileOption.IsOneFieldCityProvPC Or inFileOption.PC_List)) Then
                        Dim prov As String = String.Empty, city As String = String.Empty, pc As String = String.Empty
                        service = String.Empty : service2 = String.Empty
                        Dim full As String = FVSADODB(ImpFile.Rstemp.Fields(counter2)).Trim()
                        If inFileOption.IsOneFieldCityProvPC Then
                            If inFileOption.country = "US_DB" Then
                                If Not US_SplitCityStateZip(full, city, service, service2) Then
                                    city = full
                                End If
                            Else
                                If Not CA_SplitCityProvPC(full, city, prov, pc) Then
                                    city = full
                                End If
                            End If
                        ElseIf inFileOption.IsOneFieldCityProv Then
                            If inFileOption.country = "US_DB" Then
                                If Not US_SplitCityState(full, city, service) Then
                                    city = full
                                End If
                            Else
                                If Not CA_SplitCityProv(full, city, prov) Then
                                    city = full
                                End If
                            End If
                        ElseIf inFileOption.PC_List Then
                            If inFileOption.country = "US_DB" Then
                                service2 = full
                            Else
                                pc = full
                            End If
                        End If
                        rs.Fields("ORIGCITY").Value = city.Trim
                        rs.Fields("CITY").Value = city.Trim
                        If inFileOption.country = "US_DB" Then
                            rs.Fields("ORIGSTATE").Value = service.Trim
                            rs.Fields("STATE").Value = service.Trim
                        Else
                            rs.Fields("ORIGPROV").Value = prov.Trim
                            rs.Fields("PROV").Value = prov.Trim
                        End If
                        If inFileOption.IsOneFieldCityProvPC Or inFileOption.PC_List Then
                            If inFileOption.country = "US_DB" Then
                                rs.Fields("ORIGZIP").Value = service2.Trim
                                rs.Fields("ZIP").Value = service2.Trim
                            Else
                                rs.Fields("ORIGPC").Value = pc.Trim
                                rs.Fields("PC").Value = pc.Trim
                            End If
                        End If
                    Else
                        ' The ORIG postal column receives the value untrimmed and the main column
                        ' receives it trimmed.
                        If MapFields(counter2) = "PC" Or MapFields(counter2) = "ZIP" Then
                            rs.Fields("ORIG" & MapFields(counter2)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter2))
                            rs.Fields(MapFields(counter2)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter2)).Trim()
                        ElseIf MapFields(counter2) = "USER_LANG" Then
                            rs.Fields("ORIG" & MapFields(counter2)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter2)).Trim()
                            If FVSADODB(ImpFile.Rstemp.Fields(counter2)).ToUpper = inFileOption.englishSymbol.ToUpper Then
                                rs.Fields(MapFields(counter2)).Value = "E"
                            ElseIf FVSADODB(ImpFile.Rstemp.Fields(counter2)).ToUpper = inFileOption.frenchSymbol.ToUpper Then
                                rs.Fields(MapFields(counter2)).Value = "F"
                            Else
                                rs.Fields(MapFields(counter2)).Value = "U"
                            End If
                        Else
                            ' String values are cut to the target column's DefinedSize before
                            ' trimming. With size 30, a 45-character value keeps its first 30
                            ' characters, and trailing spaces within those are then removed.
                            If numbers(counter2) = FTYPE_STRING Then
                                Dim length As Integer = Convert.ToInt32(rs.Fields(MapFields(counter2)).DefinedSize)
                                rs.Fields(MapFields(counter2)).Value = Left(FVSADODB(ImpFile.Rstemp.Fields(counter2)), length).Trim()
                            Else
                                Try
                                    ' Numbers and dates are written as the provider returns them,
                                    ' and booleans go through GetAnyBoolean. If the column rejects
                                    ' a value with a type mismatch, the catch writes it as text,
                                    ' or as DBNull when the source value is null.
                                    If numbers(counter2) = FTYPE_NUMERIC Or numbers(counter2) = FTYPE_DATE Then
                                        rs.Fields(MapFields(counter2)).Value = FVADODB(ImpFile.Rstemp.Fields(counter2))
                                    ElseIf numbers(counter2) = FTYPE_BOOLEAN Then
                                        rs.Fields(MapFields(counter2)).Value = GetAnyBoolean(FVSADODB(ImpFile.Rstemp.Fields(counter2)))
                                    Else
                                        rs.Fields(MapFields(counter2)).Value = TrimS(FVSADODB(ImpFile.Rstemp.Fields(counter2)))
                                    End If
                                Catch exa As COMException When exa.ErrorCode = DISP_E_TYPEMISMATCH
                                    rs.Fields(MapFields(counter2)).Value = If(IsDBNull(ImpFile.Rstemp.Fields(counter2).Value), ImpFile.Rstemp.Fields(counter2).Value, TrimS(FVSADODB(ImpFile.Rstemp.Fields(counter2))))
                                    ' The column is switched to FTYPE_UNKNOWN for all remaining
                                    ' rows, so later values go straight to the TrimS path without
                                    ' another failed attempt.
                                    numbers(counter2) = FTYPE_UNKNOWN
                                End Try

                            End If
                            If MapFields(counter2) = "NAME1" Or MapFields(counter2) = "NAME2" Or MapFields(counter2) = "NAME3" Or
                                MapFields(counter2) = "FNAM" Or MapFields(counter2) = "LNAM" Or
                                MapFields(counter2) = "ADD" Or MapFields(counter2) = "ADD2" Or MapFields(counter2) = "CITY" _
                                Or MapFields(counter2) = "PROV" Or MapFields(counter2) = "STATE" Or MapFields(counter2) = "COUNTRY" _
                                Or MapFields(counter2) = "FIRM_NAME" Or MapFields(counter2) = "DELIVERY_POINT" Or MapFields(counter2) = "CARRIER_ROUTE" _
                                Or MapFields(counter2) = "ZIP_4" Then
                                rs.Fields("ORIG" & MapFields(counter2)).Value = FVSADODB(ImpFile.Rstemp.Fields(counter2)).Trim()
                            End If
                        End If
                    End If
                Next counter2

                ' Merge slots are re-parsed on every row. Source columns are looked up by name
                ' with brackets and surrounding spaces removed, and the joined text fills both the
                ' target and its ORIG column.
                For i = 0 To entriesWithMergedColumns.Length - 1
                    If entriesWithMergedColumns(i) = "" Then Continue For
                    fieldText = ""
                    Dim e As System.Text.RegularExpressions.MatchCollection = regex.Matches(entriesWithMergedColumns(i).Trim)
                    For Each f As Match In e
                        fieldText = Trim(fieldText) & " " & FVSADODB(ImpFile.Rstemp.Fields(Trim(f.Value.Replace("[", "").Replace("]", ""))))
                    Next
                    fieldText = Trim(fieldText)
                    rs.Fields(MergelookupName(i)).Value = fieldText
                    rs.Fields("ORIG" & MergelookupName(i)).Value = fieldText
                Next
                If MergeFlag = True Then rs.Fields("MERGEFILE").Value = fileMergeId
                rs.Update()
                ImpFile.Rstemp.MoveNext()
            Next
        Catch ex As Exception
            GenericException(ex, Le("IADD:2359"))
            Throw
        Finally
            If rs IsNot Nothing Then
                Try
                    rs.Close()
                Catch exa As Exception
                End Try
            End If

            INDICATORS(False, False, True, Lt("Inputting Values Complete") & ": 100%", 0)
            Application.DoEvents()
            INDICATORS(False, False, False, "", 0)
        End Try

    End Sub
    ''' <summary>
    ''' Loads a comma-separated PCT neighbourhood file straight into addlist. It names the job after
    ''' the file and replaces ImpFile.inputFileOptions(0) with a TXT entry for it. Only lines with
    ''' exactly ten fields become rows: field 0 goes to PC, field 1 to RRNUMBER, field 3 to CITY.
    ''' Lines of other lengths are skipped without notice. Returns String.Empty when loading
    ''' finishes; exceptions are rethrown.
    ''' </summary>
    Public Function InputPCTFileNeighbourhood(ByRef db As DBADO, ByVal pctFile As String) As String

        Setup_Disable()

        ImpFile.JOBNAME = Path.GetFileName(pctFile)

        ImpFile.inputFileOptions(0) = New InputFileOptions With {.InputFile = pctFile, .inputFileType = "TXT"}
        Dim i As Integer
        Dim rs As ADODB.Recordset = Nothing

        Try
            rs = db.OpenTable("addlist", False, False)

            ' Quoted fields may contain commas without being split.
            Using parser As New FileIO.TextFieldParser(pctFile, System.Text.Encoding.Default)
                parser.TextFieldType = FileIO.FieldType.Delimited
                parser.SetDelimiters(New String() {","})
                parser.HasFieldsEnclosedInQuotes = True
                Dim currentRow As String()

                'Loop through all fields in the file. 
                'If any lines are corrupt, report an error and continue parsing. 
                While Not parser.EndOfData
                    Try
                        currentRow = parser.ReadFields()

                        If currentRow.Length = 10 Then
                            rs.AddNew()
                            rs.Fields("RRNUMBER").Value = currentRow(1)
                            rs.Fields("CITY").Value = currentRow(3)
                            rs.Fields("PC").Value = currentRow(0)
                        End If
                        ' i counts every parsed line, including skipped ones, so rows are flushed
                        ' every 1000 lines read rather than every 1000 rows added.
                        i += 1
                        If (i Mod 1000) = 0 Then
                            rs.UpdateBatch()
                            INDICATORS(False, False, True, Lt("Records loaded:") & " " & i, 0)
                        End If
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ' A malformed line prompts the user: OK skips it and parsing continues,
                        ' while Cancel rethrows and aborts the load.
                        If MsgBox(ex.Message & vbNewLine & Lt("Reading File:") & Space(1) & pctFile & vbNewLine & Lt("Line will be skipped"), MsgBoxStyle.OkCancel, "iAddress™") = MsgBoxResult.Cancel Then Throw ex

                    End Try
                End While
                ' Flushes the rows added since the last multiple of 1000.
                rs.UpdateBatch()
            End Using
        Catch ex As Exception
            Throw
        Finally

            If rs IsNot Nothing Then
                Try
                    rs.Close()
                Catch ex As Exception
                End Try
            End If
        End Try

        Return String.Empty

    End Function
    ''' <summary>
    ''' Pipe-delimited counterpart of the neighbourhood reader. Lines with exactly four fields fill
    ''' ADD, CITY, PROV and PC in that order; other lines are skipped. Errors reach the caller after
    ''' the recordset is closed.
    ''' </summary>
    Public Sub InputPCTFileCPC(ByRef db As DBADO, ByVal pctFile As String)

        Setup_Disable()
        ImpFile.JOBNAME = Path.GetFileName(pctFile)

        ImpFile.inputFileOptions(0) = New InputFileOptions With {.InputFile = pctFile, .inputFileType = "TXT"}
        Dim i As Integer
        Dim rs As ADODB.Recordset = Nothing

        Try
            rs = db.OpenTable("addlist", False, False)

            Using parser As New FileIO.TextFieldParser(pctFile, System.Text.Encoding.Default)
                parser.TextFieldType = FileIO.FieldType.Delimited
                parser.SetDelimiters(New String() {"|"})
                parser.HasFieldsEnclosedInQuotes = True
                Dim currentRow As String()

                'Loop through all fields in the file. 
                'If any lines are corrupt, report an error and continue parsing. 
                While Not parser.EndOfData
                    Try
                        currentRow = parser.ReadFields()
                        If currentRow.Length = 4 Then
                            rs.AddNew()
                            rs.Fields("ADD").Value = currentRow(0)
                            rs.Fields("CITY").Value = currentRow(1)
                            rs.Fields("PROV").Value = currentRow(2)
                            rs.Fields("PC").Value = currentRow(3)
                        End If
                        i += 1
                        If (i Mod 1000) = 0 Then
                            rs.UpdateBatch()
                            INDICATORS(False, False, True, Lt("Records loaded:") & " " & i, 0)
                        End If
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        If MsgBox(ex.Message & vbNewLine & Lt("Reading File:") & Space(1) & pctFile & vbNewLine & Lt("Line will be skipped"), MsgBoxStyle.OkCancel, "iAddress™") = MsgBoxResult.Cancel Then Throw ex

                    End Try
                End While
                rs.UpdateBatch()
            End Using


        Finally
            If rs IsNot Nothing Then
                Try
                    rs.Close()
                Catch ex As Exception
                End Try
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Builds a text report of records whose estimated stored size exceeds 1400. Each line gives
    ''' the record's zero-based number, the column index where the running total passed the limit,
    ''' and that column's value. If the scan throws, a failure message is returned instead.
    ''' </summary>
    Public Function FindLongRecords(ByRef db As DBADO) As String

        Dim DetailString As String = ""
        Try
            Dim i As Long
            Dim j As Integer
            Dim z As Integer
            Dim oldTime As String = ""
            Dim outputstr As String
            ' Column widths come from the translated headings plus two, so the report lines up in
            ' any language.
            Dim col1wth As Integer = Len(Lt("Record Number")) + 2
            Dim col2wth As Integer = Len(Lt("Exceeded Field")) + 2
            Setup_Disable()

            Application.DoEvents()
            outputstr = RightJustify(Lt("Record Number"), col1wth) & RightJustify(Lt("Exceeded Field"), col2wth) & "  " & Lt("Field Value") & Environment.NewLine
            ImpFile.Rstemp.MoveLast()
            ImpFile.Rstemp.MoveFirst()
            INDICATORS(True, False, True, Lt("Checking Values") & ": 0%", 0)
            Application.DoEvents()
            For i = 0 To ImpFile.recordcount - 1
                ' Loop through all records
                j = 0
                If (oldTime <> CStr(TimeOfDay)) Then
                    INDICATORS(True, False, True, Lt("Checking Values") & ": " & CStr(DBADO.PercentPosition(ImpFile.rsADO, ImpFile.DbTemp)) & "%", CInt(DBADO.PercentPosition(ImpFile.rsADO, ImpFile.DbTemp)))
                    Application.DoEvents()
                    oldTime = CStr(TimeOfDay)
                End If
                ' The estimate counts each null as 1 and each other value by its length. Fields
                ' mapped to the listed names are counted twice, because addlist also stores them
                ' in an ORIG column: a 500-character NAME1 adds 1000.
                For z = 0 To ImpFile.Rstemp.Fields.Count - 1
                    ' Add up the length of the fields in each record

                    If IsDBNull(ImpFile.Rstemp.Fields(z).Value) Then
                        j = j + 1
                    Else
                        j = j + Len(ImpFile.Rstemp.Fields(z).Value)
                        If MapFields(z) = "NAME1" Or MapFields(z) = "NAME2" Or MapFields(z) = "NAME3" _
                             Or MapFields(z) = "FNAM" Or MapFields(z) = "LNAM" Or MapFields(z) = "ADD" _
                             Or MapFields(z) = "ADD2" Or MapFields(z) = "CITY" Or MapFields(z) = "PROV" _
                             Or MapFields(z) = "FIRM_NAME" Or MapFields(z) = "DELIVERY_POINT" Or MapFields(z) = "CARRIER_ROUTE" Or MapFields(z) = "ZIP_4" Or MapFields(z) = "PC" Then
                            j = j + Len(ImpFile.Rstemp.Fields(z).Value)
                        End If
                    End If
                    ' Only the first column that crosses the limit is reported for each record;
                    ' the scan then moves to the next record.
                    If j > 1400 Then
                        ' Record is too long, exit.
                        outputstr = outputstr & RightJustify(CStr(i), col1wth) & RightJustify(CStr(z), col2wth) & "  " & FVSADODB(ImpFile.Rstemp.Fields(z)) & Environment.NewLine
                        Exit For
                    End If
                Next z
                ImpFile.Rstemp.MoveNext()
            Next i
            INDICATORS(False, False, True, Lt("Checking Values Complete") & ": 100%", 0)
            Application.DoEvents()
            INDICATORS(False, False, False, "", 0)
            DetailString = outputstr
        Catch ex As Exception
            GenericException(ex, Le("IADD:2360"))
            DetailString = Lt("Failed to search for exceeded records")
        End Try
        Return DetailString

    End Function


    ''' <summary>
    ''' Splits text such as "Springfield IL 62704 USA" into city, state and zip, and returns True
    ''' when IsState accepts the state. A trailing US or USA is dropped, and the zip starts at the
    ''' first digit if at least two digits begin there. Words then move from the front of the rest
    ''' into city until what is left is a state. On failure all three outputs are emptied.
    ''' </summary>
    Private Function US_SplitCityStateZip(ByVal cityStateZip As String, ByRef city As String, ByRef state As String, ByRef zip As String) As Boolean

        Dim reading As Integer = 0
        Dim reading1 As Integer = 0
        Dim readfrom As Integer = 0
        Dim zip2 As String = ""

        city = "" : state = "" : zip = ""

        If Trim(cityStateZip) = "" Then
            Return False
        End If

        ' zip first holds the whole input, so an input made only of delimiter characters returns
        ' True with that text as zip and with city and state empty.
        zip = cityStateZip
        cityStateZip = RemoveCountryFromEnd(cityStateZip, "US_DB")
        cityStateZip = RemoveLeadingDelimiterCharatersAndNumbers(cityStateZip)
        If String.IsNullOrWhiteSpace(cityStateZip) Then
            Return True
        End If

        ' The first numeric character marks the start of the zip code.
        For reading = 1 To Len(cityStateZip)
            If IsNumeric(Mid(cityStateZip, reading, 1)) Then
                readfrom = reading
                Exit For
            End If
        Next reading

        ' In "Springfield IL 62704" the first digit is at position 16, the text is 20 long and
        ' "62" is numeric, so zip becomes "62704". A single trailing digit, as in "Route 9", fails
        ' the length test and gives no zip.
        If Len(cityStateZip) > readfrom + 2 And readfrom > 0 Then
            If IsNumeric(Mid(cityStateZip, readfrom, 2)) = True Then
                zip = Mid(cityStateZip, readfrom)
            Else
                zip = ""
            End If
        Else
            zip = ""
        End If


        ' remove end chars
        Do While Not IsNumeric(Right(zip, 1))
            ' Non-digits are removed from the end, so "62704-" becomes "62704"; an empty zip ends
            ' the loop.
            If Len(zip) = 0 Then Exit Do
            zip = zip.Substring(0, Len(zip) - 1)
        Loop

        ' we will assume that postal codes are not more than 12 chars long. - right now they may be longer
        If Len(zip) > 12 Then
            ' post code wrong
            reading1 = 1
            ' A zip longer than 12 characters keeps only its leading run of digits, capped at 12:
            ' "12345 6789 0000" keeps "12345".
            zip2 = ""
            Do While reading1 <= Len(zip)
                If IsNumeric(Mid(zip, reading1, 1)) = True Then
                    zip2 = zip2 & Mid(zip, reading1, 1)
                Else
                    reading1 = Len(zip)
                End If
                reading1 = reading1 + 1
            Loop
            zip = zip2
            If Len(zip) > 12 Then
                zip = zip.Substring(0, 12)
            End If
        End If

        ' Once a zip is found, only the text before its first digit is kept as the city and state
        ' part. Without a zip the whole text is kept, and trailing delimiters and digits are
        ' removed.
        If zip <> "" Then cityStateZip = Trim(Mid(cityStateZip, 1, readfrom - 1))
        cityStateZip = RemoveTrailingDelimiterCharactersAndNumbers(cityStateZip)


        state = cityStateZip
        reading = InStr(state, " ", CompareMethod.Text)

        ' Words are peeled from the left. For "Springfield IL" the first pass moves "Springfield"
        ' into city and leaves "IL" as the state candidate. The loop ends when IsState accepts the
        ' rest or no space is left.
        Do While reading > 0 And IsState(state) = False
            city = city & " " & Trim(state.Substring(0, reading))
            state = Trim(Mid(state, reading))
            reading = InStr(state, " ", CompareMethod.Text)
        Loop

        city = RemoveTrailingDelimiterCharactersAndNumbers(city)
        city = RemoveLeadingDelimiterCharatersAndNumbers(city)
        state = RemoveTrailingDelimiterCharactersAndNumbers(state)
        state = RemoveLeadingDelimiterCharatersAndNumbers(state)

        If IsState(state) Then
            Return True
        End If

        city = "" : state = "" : zip = ""
        Return False

    End Function
    ''' <summary>
    ''' Drops a trailing country word for the given mode, compared without regard to case: "US" or
    ''' "USA" for US_DB, "CA" or "CANADA" for CA_DB. A lone word is never removed, because a space
    ''' must come before it. The ByRef argument is trimmed as a side effect.
    ''' </summary>
    Private Function RemoveCountryFromEnd(ByRef str_Renamed As String, ByRef cntry As String) As String

        Dim LastWord As String
        Dim reading As Integer
        Dim S As String

        ' Fast and easy.

        S = str_Renamed
        str_Renamed = Trim(str_Renamed)
        reading = InStrRev(str_Renamed, " ")
        If reading > 0 Then
            LastWord = Mid(str_Renamed, reading).Trim.ToUpper
            If cntry = "US_DB" Then
                Select Case LastWord
                    Case "US", "USA"
                        S = Trim(str_Renamed.Substring(0, reading))
                End Select
            ElseIf cntry = "CA_DB" Then
                Select Case LastWord
                    Case "CA", "CANADA"
                        S = Trim(str_Renamed.Substring(0, reading))
                End Select
            End If
        End If

        Return S

    End Function
    ''' <summary>
    ''' Removes only leading delimiter characters, not digits, in one pass over the list. Each
    ''' character is removed at most once, and only if it is at the front when its turn comes.
    ''' ",-Main" becomes "Main", but "-,Main" becomes ",Main" because the comma's turn has passed.
    ''' The ByRef argument is changed as well.
    ''' </summary>
    Friend Function RemoveLeadingDelimiterCharatersAndNumbers(ByRef str_Renamed As String) As String

        Dim i As Integer
        Dim delimiters As String()

        str_Renamed = Trim(str_Renamed)

        If IsDBNull(str_Renamed) Then
            RemoveLeadingDelimiterCharatersAndNumbers = ""
            Exit Function
        End If

        If Len(str_Renamed) = 0 Then
            RemoveLeadingDelimiterCharatersAndNumbers = ""
            Exit Function
        End If
        ReDim delimiters(9)
        delimiters(0) = ","
        delimiters(1) = " "
        delimiters(2) = "/"
        delimiters(3) = "\"
        delimiters(4) = "-"
        delimiters(5) = "_"
        delimiters(6) = ";"
        delimiters(7) = "*"
        delimiters(8) = "+"
        str_Renamed = Trim(str_Renamed)  ' Remove leading spaces
        For i = 0 To delimiters.Length - 1
            If Len(str_Renamed) = 0 Then Exit For
            If (str_Renamed.Substring(0, 1) = delimiters(i)) Then str_Renamed = Right(str_Renamed, Len(str_Renamed) - 1)
            str_Renamed = Trim(str_Renamed)  ' Remove leading spaces
        Next i

        Return Trim(str_Renamed)


    End Function
    ''' <summary>
    ''' Strips up to ten trailing characters, one per pass: the last character goes if it equals
    ''' that pass's delimiter or is a digit. "Boston 02" loses "2", then "0", and the trim leaves
    ''' "Boston". A trailing comma is removed only on the first pass.
    ''' </summary>
    Private Function RemoveTrailingDelimiterCharactersAndNumbers(ByRef str_Renamed As String) As String

        Dim i As Integer
        Dim delimiters() As String

        str_Renamed = Trim(str_Renamed)

        If IsDBNull(str_Renamed) Then
            RemoveTrailingDelimiterCharactersAndNumbers = ""
            Exit Function
        End If
        If Len(str_Renamed) = 0 Then
            RemoveTrailingDelimiterCharactersAndNumbers = ""
            Exit Function
        End If
        ReDim delimiters(9)
        delimiters(0) = ","
        delimiters(1) = " "
        delimiters(2) = "/"
        delimiters(3) = "\"
        delimiters(4) = "-"
        delimiters(5) = "_"
        delimiters(6) = ";"
        delimiters(7) = "*"
        delimiters(8) = "+"
        str_Renamed = Trim(str_Renamed)  ' Remove trailing spaces
        For i = 0 To delimiters.Length - 1
            If Len(str_Renamed) = 0 Then Exit For
            If Right(str_Renamed, 1) = delimiters(i) Then
                str_Renamed = str_Renamed.Substring(0, Len(str_Renamed) - 1)
            Else
                If IsNumeric(Right(str_Renamed, 1)) Then
                    str_Renamed = str_Renamed.Substring(0, Len(str_Renamed) - 1)
                End If
            End If
            str_Renamed = Trim(str_Renamed)  ' Remove trailing spaces
        Next i
        Return Trim(str_Renamed)

    End Function
    ''' <summary>
    ''' Splits Canadian text such as "Ottawa ON K1A 0B1" into city, province and postal code. Words
    ''' move from the front into prov until IsPC accepts the rest. Words then move from the front of
    ''' prov into city until IsProvince accepts what remains. If neither a postal code nor a
    ''' province turns up, the original text is retried as a US city/state/zip, with the state
    ''' landing in prov and the zip in pc.
    ''' </summary>
    Private Function CA_SplitCityProvPC(ByVal cityProvPC As String, ByRef city As String, ByRef prov As String, ByRef pc As String) As Boolean
        ' Divides Canadian Address, which contains City Prov and PC into 3 fields
        ' Returns true or false if a zip is located in the string

        Dim reading As Integer
        Dim ori_citypc As String

        If IsDBNull(cityProvPC) Then
            ori_citypc = ""
        Else
            ori_citypc = cityProvPC
        End If

        cityProvPC = RemoveCountryFromEnd(cityProvPC, "CA_DB")
        cityProvPC = RemoveLeadingDelimiterCharatersAndNumbers(cityProvPC)
        If Len(cityProvPC) = 0 Then
            Return False
        End If

        If Len(cityProvPC) = 0 Then Return False
        city = "" : prov = "" : pc = ""

        reading = InStr(cityProvPC, " ", CompareMethod.Text)
        Do While (reading > 0 And IsPC(cityProvPC) = False)
            prov = prov & " " & Trim(cityProvPC.Substring(0, reading))
            cityProvPC = Trim(Mid(cityProvPC, reading))
            reading = InStr(cityProvPC, " ", CompareMethod.Text)
        Loop

        ' With no postal code found, a purely numeric last word is dropped; any other last word
        ' becomes part of the province text.
        If IsPC(cityProvPC) = False Then
            If IsNumeric(cityProvPC) Then
                cityProvPC = ""
            Else
                prov = prov & " " & Trim(cityProvPC)
                pc = ""
            End If
        Else
            pc = cityProvPC
        End If


        reading = InStr(prov, " ", CompareMethod.Text)
        Do While reading > 0 And IsProvince(prov) = False
            city = city & " " & Trim(prov.Substring(0, reading))
            prov = Trim(Mid(prov, reading))
            reading = InStr(prov, " ", CompareMethod.Text)
        Loop
        If IsProvince(prov) = False Then
            city = city & " " & Trim(prov)
            prov = ""
        End If

        ' Returns False only when the US retry also fails; city then holds the original text,
        ' trimmed.
        If pc = "" And prov = "" Then
            If US_SplitCityStateZip(Trim(ori_citypc), city, prov, pc) = False Then
                city = Trim(ori_citypc)
                Return False
            End If
            Return True
        End If

        city = Trim(city)
        Return True

    End Function

    ''' <summary>
    ''' Uses the same word peeling as US_SplitCityStateZip, without the zip and country handling.
    ''' Trailing digits and delimiters are removed first, so "Austin TX 78701" is reduced to "Austin
    ''' TX" before the state search. On failure city and state are emptied.
    ''' </summary>
    Private Function US_SplitCityState(ByVal cityState As String, ByRef city As String, ByRef state As String) As Boolean
        ' Possible that there is no state at all through + last chance to find something
        ' we will allow the loop to continue to zero, this way we make all fields part of city.
        ' If we still get false we exit at that point.
        cityState = RemoveLeadingDelimiterCharatersAndNumbers(cityState)
        ' An empty input returns False before city or state is assigned.
        If Len(cityState) = 0 Then Return False
        city = ""
        ' remove end chars
        cityState = RemoveTrailingDelimiterCharactersAndNumbers(cityState)
        state = cityState
        Dim reading As Integer = (InStr(state, " ", CompareMethod.Text))

        Do While reading > 0 And IsState(state) = False

            city = city & " " & Trim(state.Substring(0, reading))
            state = Trim(Mid(state, reading))
            reading = InStr(state, " ", CompareMethod.Text)

        Loop

        city = RemoveTrailingDelimiterCharactersAndNumbers(city)
        city = RemoveLeadingDelimiterCharatersAndNumbers(city)
        state = RemoveTrailingDelimiterCharactersAndNumbers(state)
        state = RemoveLeadingDelimiterCharatersAndNumbers(state)

        If IsState(state) Then Return True

        city = "" : state = ""
        Return False

    End Function

    ''' <summary>
    ''' Peels words from the front into city until IsProvince accepts the rest. On failure, city
    ''' gets the whole cleaned input, prov is empty and False is returned, so callers can keep city
    ''' as it is.
    ''' </summary>
    Private Function CA_SplitCityProv(ByVal cityProv As String, ByRef city As String, ByRef prov As String) As Boolean

        Dim i As Integer
        Dim cp As String

        ' OK, so this routine just looks to split the string into words and remove them from left to right until
        ' We find a province.
        ' remove leading chars.

        cityProv = RemoveLeadingDelimiterCharatersAndNumbers(cityProv)
        If Len(cityProv) = 0 Then Return False

        cp = cityProv
        prov = cityProv : city = ""
        i = InStr(prov, " ", CompareMethod.Text)
        Do While i > 0 And IsProvince(prov) = False
            city = city & " " & Trim(prov.Substring(0, i))
            prov = Trim(Mid(prov, i))
            i = InStr(prov, " ", CompareMethod.Text)
        Loop

        If IsProvince(prov) = False Then
            city = city & " " & Trim(prov)
            prov = ""
        End If

        If prov = "" Then
            ' if no province is found, then city value stays as is
            ' prov is empty.
            city = Trim(cp)
            Return False
        End If

        ' remove trailing
        city = Trim(city)
        Return True

    End Function

    ''' <summary>
    ''' Rewrites inputs named "archive.zip#member" to a real file. The archive is extracted into a
    ''' new, uniquely named folder under the work path, and InputFile is pointed at the member
    ''' there: "C:\in\data.zip#list.csv" becomes "&lt;folder&gt;\list.csv". ".zip#" is matched
    ''' case-sensitively, because String methods ignore Option Compare Text.
    ''' </summary>
    Public Sub ConvertInputZipToFile(ByRef ifoList As List(Of InputFileOptions))

        ' Enables to unzip directly instead of generating a path, will unique file name
        ' will store in <work path>\<UNIQUEFOLDERNAME>\filename.zip -> <work path>\filename\<filename>.
        For Each fio As InputFileOptions In ifoList
            If fio.InputFile.Contains(".zip#") Then
                ' IndexOf plus 4 keeps ".zip" in the archive path; plus 5 skips the "#" when
                ' taking the member name.
                Dim zipPathOnly As String = fio.InputFile.Substring(0, fio.InputFile.IndexOf(".zip#") + 4)
                Dim fileInZip As String = fio.InputFile.Substring(fio.InputFile.IndexOf(".zip#") + 5)
                ' A missing archive, or a member missing after extraction, ends the whole sub.
                ' Later entries in ifoList are then left unconverted, and this entry keeps its "#"
                ' name.
                If Not File.Exists(zipPathOnly) Then Exit Sub

                Dim extractPath As String = GenerateUniqueFolderName(GetWorkPath(String.Empty), Path.GetFileNameWithoutExtension(zipPathOnly))
                Directory.CreateDirectory(extractPath)
                ZipFile.ExtractToDirectory(zipPathOnly, extractPath)
                fileInZip = AddDirSep(extractPath) & fileInZip
                If Not File.Exists(fileInZip) Then Exit Sub

                fio.InputFile = fileInZip
            End If
        Next

    End Sub

End Module
