Option Strict Off
Option Explicit On

Imports ADODB

Module modUtilityDB
    ''' <summary>
    ''' Each seed string must hold at least 10 pipe-delimited values in the order assigned below;
    ''' fewer values throws. Status and Comment are never set here.
    ''' </summary>
    Public Sub ParseAndSetSeedRecords(ByRef seedRecords As List(Of String))
        Dim writeThisRecord As modUtility.addRecordsFields
        Dim fields() As String
        Dim j As Short
        ' One instance is reused for every seed. This works because AddSingleRecord copies the
        ' values into the recordset before the next iteration overwrites them.
        writeThisRecord = New modUtility.addRecordsFields
        ' j is Short, so a list with more than 32767 entries overflows the counter.
        For j = 0 To seedRecords.Count - 1
            fields = Split(seedRecords.Item(j), "|")
            writeThisRecord.FNAM = fields(0)
            writeThisRecord.LNAM = fields(1)
            writeThisRecord.NAME1 = fields(2)
            writeThisRecord.name2 = fields(3)
            writeThisRecord.name3 = fields(4)
            writeThisRecord.ADD = fields(5)
            writeThisRecord.add2 = fields(6)
            writeThisRecord.city = fields(7)
            writeThisRecord.PROV_STATE = fields(8)
            writeThisRecord.PC_ZIP = fields(9)
            AddSingleRecord(writeThisRecord)
        Next j
    End Sub
    Public Sub AddSingleRecord(ByRef fields As modUtility.addRecordsFields)
        ' Puts the current record WORK dataBase.

        Dim j As Short

        ' Every field becomes a trimmed string before sizing. Because fields is ByRef, the caller
        ' sees the trimmed values too.
        fields.ADD = IIf(IsDBNull(fields.ADD) = True, "", Trim(fields.ADD))
        fields.add2 = IIf(IsDBNull(fields.add2) = True, "", Trim(fields.add2))
        fields.city = IIf(IsDBNull(fields.city) = True, "", Trim(fields.city))
        fields.PROV_STATE = IIf(IsDBNull(fields.PROV_STATE) = True, "", Trim(fields.PROV_STATE))
        fields.PC_ZIP = IIf(IsDBNull(fields.PC_ZIP) = True, "", Trim(fields.PC_ZIP))
        fields.FNAM = IIf(IsDBNull(fields.FNAM) = True, "", Trim(fields.FNAM))
        fields.LNAM = IIf(IsDBNull(fields.LNAM) = True, "", Trim(fields.LNAM))
        fields.NAME1 = IIf(IsDBNull(fields.NAME1) = True, "", Trim(fields.NAME1))
        fields.name2 = IIf(IsDBNull(fields.name2) = True, "", Trim(fields.name2))
        fields.name3 = IIf(IsDBNull(fields.name3) = True, "", Trim(fields.name3))
        fields.Status = IIf(IsDBNull(fields.Status) = True, "", Trim(fields.Status))
        fields.Comment = IIf(IsDBNull(fields.Comment) = True, "", Trim(fields.Comment))

        With impfile.rstemp
            'fast add to work file
            .AddNew()
            'before assigning values to the record we need to check
            'size restrictions of the individual fields . If it exceeds
            'the maximum size it is truncated.

            'checks done for each field assigned
            j = .Fields("ADD").DefinedSize
            ' Keeps to the defined size. With DefinedSize 40, at most 40 characters are stored.
            .Fields("ADD").Value = Left(fields.ADD, j)
            ' The ORIG copy is cut to the ADD width, so ORIGADD must be at least as wide as ADD.
            ' The same holds for ADD2, CITY and PROV.
            .Fields("ORIGADD").Value = Left(fields.ADD, j)

            j = .Fields("ADD2").DefinedSize
            .Fields("ADD2").Value = Left(fields.add2, j)
            .Fields("ORIGADD2").Value = Left(fields.add2, j)

            j = .Fields("CITY").DefinedSize
            .Fields("CITY").Value = Left(fields.city, j)
            .Fields("ORIGCITY").Value = Left(fields.city, j)
            j = .Fields("PROV").DefinedSize
            .Fields("PROV").Value = Left(fields.PROV_STATE, j)
            .Fields("ORIGPROV").Value = Left(fields.PROV_STATE, j)
            j = .Fields("PC").DefinedSize
            .Fields("PC").Value = Left(fields.PC_ZIP, j)
            ' PC and ORIGPC are sized separately, so their widths may differ.
            j = .Fields("ORIGPC").DefinedSize
            .Fields("ORIGPC").Value = Left(fields.PC_ZIP, j)

            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "FNAM") Then
                ' Memo (adLongVarWChar) columns are written untruncated because DefinedSize does
                ' not bound them. ORIGFNAM must exist whenever FNAM does. The same holds for LNAM
                ' and NAME1 to NAME3.
                If impfile.rstemp.Fields("FNAM").Type = DataTypeEnum.adLongVarWChar Then
                    .Fields("FNAM").Value = fields.FNAM
                    .Fields("ORIGFNAM").Value = fields.FNAM
                Else
                    j = .Fields("FNAM").DefinedSize
                    .Fields("FNAM").Value = Left(fields.FNAM, j)
                    .Fields("ORIGFNAM").Value = Left(fields.FNAM, j)
                End If
            End If
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "LNAM") Then
                If impfile.rstemp.Fields("LNAM").Type = DataTypeEnum.adLongVarWChar Then
                    .Fields("LNAM").Value = fields.LNAM
                    .Fields("ORIGLNAM").Value = fields.LNAM
                Else
                    j = .Fields("LNAM").DefinedSize
                    .Fields("LNAM").Value = Left(fields.LNAM, j)
                    .Fields("ORIGLNAM").Value = Left(fields.LNAM, j)
                End If
            End If
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "NAME1") Then
                If impfile.rstemp.Fields("NAME1").Type = DataTypeEnum.adLongVarWChar Then
                    .Fields("NAME1").Value = fields.NAME1
                    .Fields("ORIGNAME1").Value = fields.NAME1
                Else
                    j = .Fields("NAME1").DefinedSize
                    .Fields("NAME1").Value = Left(fields.NAME1, j)
                    .Fields("ORIGNAME1").Value = Left(fields.NAME1, j)
                End If
            End If
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "NAME2") Then
                If impfile.rstemp.Fields("NAME2").Type = DataTypeEnum.adLongVarWChar Then
                    .Fields("NAME2").Value = fields.name2
                    .Fields("ORIGNAME2").Value = fields.name2
                Else
                    j = .Fields("NAME2").DefinedSize
                    .Fields("NAME2").Value = Left(fields.name2, j)
                    .Fields("ORIGNAME2").Value = Left(fields.name2, j)
                End If
            End If
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "NAME3") Then
                If impfile.rstemp.Fields("NAME3").Type = DataTypeEnum.adLongVarWChar Then
                    .Fields("NAME3").Value = fields.name3
                    .Fields("ORIGNAME3").Value = fields.name3
                Else
                    j = .Fields("NAME3").DefinedSize
                    .Fields("NAME3").Value = Left(fields.name3, j)
                    .Fields("ORIGNAME3").Value = Left(fields.name3, j)
                End If
            End If

            ' STATUS and COMMENT are written without truncation.
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "STATUS") Then .Fields("STATUS").Value = fields.Status
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "COMMENT") Then .Fields("COMMENT").Value = fields.Comment

            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "VALID") Then
                'had to override this field here because of the way
                'its value is used by the production system.
                'if this record was not corrected then the valid
                'field needs a U instead of the M which it otherwise
                ' would have if a user changed this record instead
                ' of correcting it . This is the error which caused
                ' srs to fail. Correct records recieving an M instead
                ' of a C .
                If impfile.hasCorrection = True Then
                    .Fields("VALID").Value = "M"
                Else
                    .Fields("VALID").Value = "U"
                End If
            End If
            ' add MergeFile = True to all added records for 1st merge
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "MERGEFILE") Then
                .Fields("MERGEFILE").Value = True
            End If
            'save the adition to the DB .
            .Update()
            ' The count is re-read after every Update, so currentCount always includes the record
            ' just added.
            impfile.currentCount = DBADO.RecordCount(impfile.rstemp, impfile.dbTemp)
        End With


    End Sub
    ''' <summary>
    ''' Returns a comma-separated list of the labels of fields too long for their columns, or an
    ''' empty string when all fit. Like AddSingleRecord it trims the caller's fields in place, since
    ''' they are passed ByRef.
    ''' </summary>
    Public Function CheckNewRecordSizes(ByRef fields As modUtility.addRecordsFields) As String

        Dim errMsg As String

        errMsg = ""

        fields.ADD = IIf(IsDBNull(fields.ADD) = True, "", Trim(fields.ADD))
        fields.add2 = IIf(IsDBNull(fields.add2) = True, "", Trim(fields.add2))
        fields.city = IIf(IsDBNull(fields.city) = True, "", Trim(fields.city))
        fields.PROV_STATE = IIf(IsDBNull(fields.PROV_STATE) = True, "", Trim(fields.PROV_STATE))
        fields.PC_ZIP = IIf(IsDBNull(fields.PC_ZIP) = True, "", Trim(fields.PC_ZIP))
        fields.FNAM = IIf(IsDBNull(fields.FNAM) = True, "", Trim(fields.FNAM))
        fields.LNAM = IIf(IsDBNull(fields.LNAM) = True, "", Trim(fields.LNAM))
        fields.NAME1 = IIf(IsDBNull(fields.NAME1) = True, "", Trim(fields.NAME1))
        fields.name2 = IIf(IsDBNull(fields.name2) = True, "", Trim(fields.name2))
        fields.name3 = IIf(IsDBNull(fields.name3) = True, "", Trim(fields.name3))
        fields.Status = IIf(IsDBNull(fields.Status) = True, "", Trim(fields.Status))
        fields.Comment = IIf(IsDBNull(fields.Comment) = True, "", Trim(fields.Comment))

        With impfile.rstemp
            'checks done for each field that exceeds its maximum size
            If Len(fields.ADD) > .Fields("ADD").DefinedSize Then
                errMsg = errMsg & Le("Address1, ")
            End If

            If Len(fields.add2) > .Fields("ADD2").DefinedSize Then
                errMsg = errMsg & Le("Address2, ")
            End If

            If Len(fields.city) > .Fields("CITY").DefinedSize Then
                errMsg = errMsg & Le("City, ")
            End If

            If Len(fields.PROV_STATE) > .Fields("PROV").DefinedSize Then
                errMsg = errMsg & Le("Province, ")
            End If

            If Len(fields.PC_ZIP) > .Fields("PC").DefinedSize Then
                errMsg = errMsg & Le("PostalCode, ")
            End If

            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "FNAM") Then
                If Not impfile.rstemp.Fields("FNAM").Type = DataTypeEnum.adLongVarWChar Then
                    If Len(fields.FNAM) > .Fields("FNAM").DefinedSize Then
                        errMsg = errMsg & Le("FirstName, ")
                    End If
                End If
            End If
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "LNAM") Then
                If Not impfile.rstemp.Fields("LNAM").Type = DataTypeEnum.adLongVarWChar Then
                    If Len(fields.LNAM) > .Fields("LNAM").DefinedSize Then
                        errMsg = errMsg & Le("LastName, ")
                    End If
                End If
            End If
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "NAME1") Then
                If Not impfile.rstemp.Fields("NAME1").Type = DataTypeEnum.adLongVarWChar Then
                    If Len(fields.NAME1) > .Fields("NAME1").DefinedSize Then
                        errMsg = errMsg & "Name1, "
                    End If
                End If
            End If
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "NAME2") Then
                If Not impfile.rstemp.Fields("NAME2").Type = DataTypeEnum.adLongVarWChar Then
                    If Len(fields.name2) > .Fields("NAME2").DefinedSize Then
                        errMsg = errMsg & "Name2, "
                    End If
                End If
            End If
            If modStandardDBUtils.DoesColumnExistInRecordset(impfile.rstemp, "NAME3") Then
                If Not impfile.rstemp.Fields("NAME3").Type = DataTypeEnum.adLongVarWChar Then
                    If Len(fields.name3) > .Fields("NAME3").DefinedSize Then
                        errMsg = errMsg & "Name3, "
                    End If
                End If
            End If

            ' Status and Comment are checked without an existence test, so both columns must be in
            ' the recordset, unlike the optional name columns.
            If Len(fields.Status) > .Fields("Status").DefinedSize Then
                errMsg = errMsg & Le("Status, ")
            End If

            If Len(fields.Comment) > .Fields("Comment").DefinedSize Then
                errMsg = errMsg & Le("comment, ")
            End If

            ' Trim drops the trailing space, then Left drops the trailing comma. For example,
            ' "City, PostalCode, " becomes "City, PostalCode". This relies on every label ending
            ' in ", ".
            errMsg = Trim(errMsg)
            ' trim the last comma and space
            If Len(errMsg) <> 0 Then
                errMsg = Left(errMsg, Len(errMsg) - 1)
            End If

        End With

        Return errMsg
    End Function
    ''' <summary>
    ''' Utility module to move through all text fields and convert the content from windows to
    ''' DOS or OEM typeset. This is required before exporting or nixie'ing From Jwiz,
    ''' other wise accents and other special characters will not be recognized in proof patron or
    ''' the mailing and nixie system.
    ''' </summary>
    ''' <param name="rs">Input recordset with all fields to examine and convert</param>
    ''' <returns>returns back the modified recordset</returns>
    ''' <remarks></remarks>
    Public Function ChangeWindowsToOEM(ByVal rs As Recordset) As Recordset
        Dim j As Short
        Dim i As Short
        Dim newField As String
        j = rs.Fields.Count
        If Not (rs.BOF AndAlso rs.EOF) Then rs.MoveFirst()
        While rs.EOF = False
            For i = 0 To j - 1
                If IsDBNull(rs.Fields(i).Value) = False Then
                    Select Case UCase(rs.Fields(i).Name)
                        ' These code, flag and id columns are left unconverted. The name is
                        ' upper-cased first, so matching ignores case.
                        Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", _
                            "SORTEDID", "LISTORDER", "BUN", "BAG", "ADDTYPE", "BUNTYPE", _
                            "IADDRESSID", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "RDF", "PALLET", "ISCOMMON", _
                            "PUBLEVEL", "BAGBUN", "DMC", "VALID", "CORRECT", "USER_LANG"
                            ' We don't want to do anything
                        Case Else
                            newField = AnsiToOem(CStr(rs.Fields(i).Value))
                            rs.Fields(i).Value = newField
                            rs.Update()
                            ' Lets the form repaint during long conversions. Other UI events can
                            ' also run before the loop resumes.
                            System.Windows.Forms.Application.DoEvents()
                    End Select
                End If
            Next i
            rs.MoveNext()
        End While
        Return rs
    End Function
    ''' <summary>
    ''' Returns String.Empty on success, otherwise a message. It copies the data into the new column
    ''' before dropping the old one, so the values survive the rename. If the copy or drop fails,
    ''' the new column remains alongside the old one.
    ''' </summary>
    Public Function AlterDatabaseField(ByRef tempDB As DBADO, ByVal tableName As String, ByVal oldFieldName As String, ByVal newFieldName As String, ByVal newFieldType As DataTypeEnum, Optional ByVal newFieldSize As Integer = 255, Optional ByVal newFieldAllowZeroLength As Boolean = False, Optional ByVal newFieldDefaultValue As Object = Nothing) As String
        ' ' Provides a way to "rename" a field in an ACCESS table because
        '  ' JET 4.0 does not support the SQL ALTER TABLE statement RENAME
        ' ' command (Thank you JET) . does not work on SQL tables it will only
        ' ' work on Accesss 2000 files not updatet to 40 Jet engine . most access
        ' ' files you will encounter should be done this way and only failovrr
        ' ' to the complex rename if the database is a ADP or HA version
        Try
            If tempDB.DoesFieldExist(tableName, oldFieldName) AndAlso _
               Not tempDB.DoesFieldExist(tableName, newFieldName) Then
                ' Existing values must convert to newFieldType for the UPDATE to succeed.
                tempDB.CreateFieldInTable(tableName, newFieldName, newFieldType, newFieldSize, _
                   newFieldAllowZeroLength, newFieldDefaultValue)
                ' Set value in new field to equal old field
                tempDB.Execute("UPDATE [" & tableName & "] SET [" & newFieldName & "]=" & _
                     "[" & oldFieldName & "]")
                ' Remove the old field
                tempDB.RemoveFieldFromTable(tableName, oldFieldName)
            Else
                ' Can't alter it so throw an error
                Return Lt("Invalid alter field:") & Space(1) & oldFieldName & Space(1) & _
                     Lt("does not exist or") & Space(1) & newFieldName & Space(1) & _
                     Lt("does exist.")
            End If
            ' return no error
            Return String.Empty
        Catch e As Exception
            ' return error message
            Return e.Message
        End Try
    End Function
    Public Sub AppendNewDatabaseField(ByRef tempDB As DBADO, ByRef newField As String, ByRef newsize As Short, ByRef default_Renamed As String, ByRef tableName As String)
        'append new field
        Try
            ' An existing column is left as is, even if its type or size differ from the requested
            ' ones.
            If tempDB.DoesFieldExist(tableName, newField) = True Then Exit Sub
            tempDB.CreateFieldInTable(tableName, newField, ADOX.DataTypeEnum.adVarWChar, newsize,
                                         True, default_Renamed)
        Catch err As Exception
            ' Errors are shown to the user and not passed to the caller.
            MsgBox(err.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Lt("UNHANDLED ERROR"))
        End Try
    End Sub
    Public Sub AppendNewDatabaseFieldNumber(ByRef tempDB As DBADO, ByRef newField As String,
                                                ByRef tableName As String, ByRef autoNumber As Boolean)
        'append new field
        Try
            If tempDB.DoesFieldExist(tableName, newField) = True Then Exit Sub
            ' Size 0 is passed because adInteger has a fixed width.
            tempDB.CreateFieldInTable(tableName, newField, ADOX.DataTypeEnum.adInteger, 0,
                                          False, Nothing, autoNumber)
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Lt("UNHANDLED ERROR"))
        End Try
    End Sub
    ''' <summary>
    ''' Writes one audit row per non-excluded column of the addlist record, not only for the changed
    ''' field. Unchanged columns get their current value as both old and new. Returns False when id
    ''' is not a whole number, when no addlist row matches, or on any error. Rows already added
    ''' before an error stay in the table.
    ''' </summary>
    Public Function AddRecordChangedToAuditTable(ByRef db As DBADO,
                             ByRef id As String, ByRef fieldname As String,
                             ByRef oldValue As String, ByRef newValue As String,
                             actionTaken As String) As Boolean

        Dim sqlcmd As String
        Dim addressId As Long

        'Declare recordset object 
        Dim rs As Recordset = Nothing
        Dim rstemp As Recordset = Nothing
        'Try to open database table
        Try
            If Not Long.TryParse(id, addressId) Then
                Return False
            End If
            sqlcmd = "SELECT * FROM addlist WHERE iAddressID = " & addressId

            rstemp = db.OpenRecordSet(sqlcmd)
            If rstemp.EOF Then
                Return False
            End If

            sqlcmd = "SELECT * FROM audit"
            rs = db.OpenRecordSet(sqlcmd)

            Dim fieldEnum As Short = 0
            While fieldEnum <= rstemp.Fields.Count - 1
                ' This match is case-sensitive, so only columns named exactly as listed are
                ' skipped. If fieldname is one of these columns, no row records its change.
                Select Case rstemp.Fields(fieldEnum).Name
                    Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", _
                        "SORTEDID", "BUN", "BAG", "ADDTYPE", "BUNTYPE", _
                        "IADDRESSID", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "RDF", "PALLET", "ISCOMMON", _
                        "PUBLEVEL", "VALID", "USER_LANG", "CORRECT", "CORRECT_TEXT", "STREETNUMBER", "STREETNAME", _
                        "STREETTYPE", "STREETDIR", "SUITE", "POBOXNUMBER", "RRNUMBER", _
                        "COMMENT", "ORIGFNAM", "ORIGLNAM", "ORIGNAME1", _
                        "ORIGNAME2", "ORIGNAME3", "ORIGADD", _
                        "ORIGADD2", "ORIGCITY", "ORIGPROV", _
                        "ORIGPC", "STATUS"

                        ' We don't want to do anything
                    Case Else
                        rs.AddNew()
                        ' The id is stored as the caller's string, not the parsed number.
                        rs.Fields("id").Value = id
                        rs.Fields("User").Value = Environ("UserName")
                        rs.Fields("actionTaken").Value = actionTaken
                        ' The changed field is matched case-insensitively.
                        If UCase(rstemp.Fields(fieldEnum).Name) = UCase(fieldname) Then
                            rs.Fields("field").Value = fieldname
                            rs.Fields("oldValue").Value = oldValue
                            rs.Fields("newValue").Value = newValue
                        Else
                            rs.Fields("field").Value = rstemp.Fields(fieldEnum).Name
                            rs.Fields("oldValue").Value = FVSADODB(rstemp.Fields(fieldEnum))
                            rs.Fields("newValue").Value = FVSADODB(rstemp.Fields(fieldEnum))
                        End If
                        rs.Update()
                End Select
                fieldEnum = fieldEnum + 1
            End While
            Return True
        Catch
            Return False
        Finally
            If rs IsNot Nothing Then rs.Close()
            If rstemp IsNot Nothing Then rstemp.Close()
        End Try
    End Function
    ''' <summary>
    ''' Given a database recordset object and a coma delimited list of field names
    ''' check if all the fields exist in the recordset and return a string of values
    ''' coma delimited with all the fields that actually exist in the list. This
    ''' allows an application to define a standard set of fields to update in a particular
    ''' situation with a list of fields taht may or may not exist in the database this
    ''' application is running against, either due to version differences on an international
    ''' database structure that varies form other releases.
    ''' </summary>
    ''' <param name="tableName"></param>
    ''' <param name="fields"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' It is the developers responsibility to handle the case
    ''' that results when none of the orginal fields are found, and the  returned string is an empty string
    ''' </remarks>
    Public Function CheckFields(ByRef db As DBADO, ByVal tableName As String, ByVal fields As String) As String

        Dim rstemp As Recordset = Nothing

        Dim t1 As String
        Dim t2 As String
        Dim l As Short
        Dim fieldString As String
        fieldString = fields
        t2 = String.Empty
        Try
            rstemp = db.OpenRecordSet(tableName)

            Do
                l = InStr(fieldString, ",")
                If l Then
                    t1 = Trim(Mid(fieldString, 1, l - 1))
                    fieldString = Mid(fieldString, l + 1)
                Else
                    t1 = Trim(fieldString)
                    fieldString = ""
                End If
                ' Remove prefix (everything before period) from field name
                If t1 <> "" Then
                    ' Only the column name is checked. "t.ADD" becomes "ADD", "Max(t.ADD)" becomes
                    ' "ADD", and "[CITY]" becomes "CITY". The bracket strip assumes the brackets
                    ' are the first and last characters.
                    Dim removeStuffBeforePeriod As String = t1
                    l = InStr(removeStuffBeforePeriod, ".")
                    If l Then removeStuffBeforePeriod = Mid(removeStuffBeforePeriod, l + 1)
                    l = InStr(removeStuffBeforePeriod, ")")
                    If l Then removeStuffBeforePeriod = Mid(removeStuffBeforePeriod, 1, l - 1)
                    l = InStr(removeStuffBeforePeriod, "[")
                    If l Then
                        If InStr(removeStuffBeforePeriod, "]") Then
                            removeStuffBeforePeriod = Mid(removeStuffBeforePeriod, 2, Len(removeStuffBeforePeriod) - 2)
                        End If
                    End If

                    If modStandardDBUtils.DoesColumnExist(db, tableName, removeStuffBeforePeriod) Then
                        t2 = t2 & "," & t1
                    End If
                End If
            Loop Until fieldString = ""

            If t2 <> "" Then
                ' Drops the leading comma added before the first kept entry.
                t2 = Mid(t2, 2)
            End If
            Return t2

        Catch
            ' On any error the original list is returned unfiltered.
            Return fields
        Finally
            If rstemp IsNot Nothing Then rstemp.Close()
        End Try
    End Function
    Public Sub DebugPrintRecordSet(ByRef rs As Recordset)
        ' print the contents of a record set for debugging
        ' purposes

        Dim t As String
        Dim i As Short

        If rs Is Nothing Then Exit Sub
        If IsDBNull(rs.Fields) Then Exit Sub

        ' Moves to the first record before the EOF/BOF test, so a recordset left at EOF is not
        ' mistaken for an empty one.
        If (DBADO.RecordCount(rs, impfile.dbTemp) > 0) Then rs.MoveFirst()
        If rs.EOF Or rs.BOF Then Exit Sub

        t = String.Empty
        rs.MoveFirst()
        For i = 0 To rs.Fields.Count - 1
            t = rs.Fields(i).Name & "," & t
        Next i
        While rs.EOF = False
            t = ""
            For i = 0 To rs.Fields.Count - 1
                t = "[" & FVSADODB(rs.Fields(i)) & "]," & t
            Next i
            rs.MoveNext()
        End While
        ' Leaves the cursor on the first record for the caller.
        If (DBADO.RecordCount(rs, impfile.dbTemp) > 0) Then rs.MoveFirst()
    End Sub
    Public Function IsActive(ByVal rs As Recordset) As Boolean
        ' The reading field of a recordset is state & 1 . if this
        ' field is true then the recordset has been opened ,but not
        ' necessarily read completely
        On Error GoTo Handler
        ' Tests only the adStateOpen bit. Any error, such as rs being Nothing, gives False.
        Return (rs.State And ObjectStateEnum.adStateOpen) <> 0
Handler:
        Return False
    End Function
End Module
