' Loads address records into the shared temp recordset ImpFile.Rstemp, reports which incoming
' values would not fit its columns, converts recordset text to OEM, and renames table columns.
' ParseAndSetSeedRecords splits pipe-delimited strings into one AddRecordsFields and hands each to
' AddSingleRecord, which normalizes, truncates, writes and saves one row. CheckNewRecordSizes
' applies the same normalization and the same country test as AddSingleRecord, so it reports
' exactly the columns that AddSingleRecord would cut. Both depend on ImpFile.Rstemp being open,
' and they read ImpFile.currentCountryMode at call time. The two AlterDatabaseField overloads move
' a column's data by adding a new column, copying into it and dropping the old one.
Option Strict Off
Option Explicit On

Module modUtilityDB

    ''' <summary>
    ''' Each string must hold at least ten pipe-separated tokens, or tokens(9) throws; any extra
    ''' tokens are ignored. For example, "A|B|||| 1 Main ||X|Y|Z" gives FNAM "A", LNAM "B", empty
    ''' NAME1 to name3, ADD " 1 Main " (trimmed later), empty add2, and city "X", PROV_STATE "Y",
    ''' PC_ZIP "Z".
    ''' </summary>
    Public Sub ParseAndSetSeedRecords(ByRef seedRecords As List(Of String))
        Dim i As Integer

        ' Created once and reused for every record. Status and Comment are never set here, so they
        ' keep whatever AddSingleRecord wrote back into them through ByRef.
        Dim addFields As New modUtility.AddRecordsFields

        For i = 0 To seedRecords.Count() - 1
            Dim theRecord = seedRecords.Item(i)
            Dim tokens As String() = Split(theRecord, "|")
            addFields.FNAM = tokens(0)
            addFields.LNAM = tokens(1)
            addFields.NAME1 = tokens(2)
            addFields.name2 = tokens(3)
            addFields.name3 = tokens(4)
            addFields.ADD = tokens(5)
            addFields.add2 = tokens(6)
            addFields.city = tokens(7)
            addFields.PROV_STATE = tokens(8)
            addFields.PC_ZIP = tokens(9)
            AddSingleRecord(addFields)
        Next
    End Sub


    ''' <summary>
    ''' Each member is turned from DBNull to "" or trimmed, and written back to the caller through
    ''' ByRef. The record is then added to ImpFile.Rstemp, where every target column limits the
    ''' length of the value it receives.
    ''' </summary>
    Public Sub AddSingleRecord(ByRef fields As modUtility.AddRecordsFields)
        Dim fieldLen As Integer

        fields.ADD = If(IsDBNull(fields.ADD), "", Trim(fields.ADD))
        fields.add2 = If(IsDBNull(fields.add2), "", Trim(fields.add2))
        fields.city = If(IsDBNull(fields.city), "", Trim(fields.city))
        fields.PROV_STATE = If(IsDBNull(fields.PROV_STATE), "", Trim(fields.PROV_STATE))
        fields.PC_ZIP = If(IsDBNull(fields.PC_ZIP), "", Trim(fields.PC_ZIP))

        fields.FNAM = If(IsDBNull(fields.FNAM), "", Trim(fields.FNAM))
        fields.LNAM = If(IsDBNull(fields.LNAM), "", Trim(fields.LNAM))
        fields.NAME1 = If(IsDBNull(fields.NAME1), "", Trim(fields.NAME1))
        fields.name2 = If(IsDBNull(fields.name2), "", Trim(fields.name2))
        fields.name3 = If(IsDBNull(fields.name3), "", Trim(fields.name3))

        fields.Status = If(IsDBNull(fields.Status), "", Trim(fields.Status))
        fields.Comment = If(IsDBNull(fields.Comment), "", Trim(fields.Comment))

        fields.Comment = If(IsDBNull(fields.Comment), "", Trim(fields.Comment))
        ' trim fields to fit
        ImpFile.Rstemp.AddNew()
        '... add address
        fieldLen = CType(ImpFile.Rstemp.Fields("ADD").DefinedSize(), Integer)
        ' ORIGADD gets the same text, cut to the size of ADD rather than its own. For example, a
        ' 35-character address with ADD DefinedSize 30 stores the first 30 characters in both
        ' columns.
        ImpFile.Rstemp.Fields("ADD").Value = Left(fields.ADD, fieldLen)
        ImpFile.Rstemp.Fields("ORIGADD").Value = Left(fields.ADD, fieldLen)

        fieldLen = CType(ImpFile.Rstemp.Fields("ADD2").DefinedSize(), Integer)
        ImpFile.Rstemp.Fields("ADD2").Value = Left(fields.add2, fieldLen)
        ImpFile.Rstemp.Fields("ORIGADD2").Value = Left(fields.add2, fieldLen)

        fieldLen = CType(ImpFile.Rstemp.Fields("CITY").DefinedSize(), Integer)
        ImpFile.Rstemp.Fields("CITY").Value = Left(fields.city, fieldLen)
        ImpFile.Rstemp.Fields("ORIGCITY").Value = Left(fields.city, fieldLen)

        ' Only the exact value "US_DB" selects STATE/ZIP. Any other mode, including an empty one,
        ' writes to PROV/PC.
        If "US_DB" = ImpFile.currentCountryMode Then
            fieldLen = CType(ImpFile.Rstemp.Fields("STATE").DefinedSize(), Integer)
            ImpFile.Rstemp.Fields("STATE").Value = Left(fields.PROV_STATE, fieldLen)
            ImpFile.Rstemp.Fields("ORIGSTATE").Value = Left(fields.PROV_STATE, fieldLen)
            ' Unlike ORIGADD and the rest, ORIGZIP and ORIGPC are cut to their own defined size.
            ' For example, ZIP size 10 and ORIGZIP size 12 keep 10 and 12 characters.
            fieldLen = CType(ImpFile.Rstemp.Fields("ZIP").DefinedSize(), Integer)
            ImpFile.Rstemp.Fields("ZIP").Value = Left(fields.PC_ZIP, fieldLen)
            fieldLen = CType(ImpFile.Rstemp.Fields("ORIGZIP").DefinedSize(), Integer)
            ImpFile.Rstemp.Fields("ORIGZIP").Value = Left(fields.PC_ZIP, fieldLen)
        Else
            fieldLen = CType(ImpFile.Rstemp.Fields("PROV").DefinedSize(), Integer)
            ImpFile.Rstemp.Fields("PROV").Value = Left(fields.PROV_STATE, fieldLen)
            ImpFile.Rstemp.Fields("ORIGPROV").Value = Left(fields.PROV_STATE, fieldLen)
            fieldLen = CType(ImpFile.Rstemp.Fields("PC").DefinedSize(), Integer)
            ImpFile.Rstemp.Fields("PC").Value = Left(fields.PC_ZIP, fieldLen)
            fieldLen = CType(ImpFile.Rstemp.Fields("ORIGPC").DefinedSize(), Integer)
            ImpFile.Rstemp.Fields("ORIGPC").Value = Left(fields.PC_ZIP, fieldLen)
        End If

        ' The name columns are optional and each is checked for. The ORIG copy is written with no
        ' existence check of its own, so a table that has FNAM must also have ORIGFNAM.
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") Then
            ' Long Unicode text columns take the whole value with no truncation.
            ' CheckNewRecordSizes skips these same columns.
            If ImpFile.Rstemp.Fields("FNAM").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("FNAM").Value = fields.FNAM
                ImpFile.Rstemp.Fields("ORIGFNAM").Value = fields.FNAM
            Else
                ' Keeps to the defined size. For example, DefinedSize 40 stores at most 40
                ' characters.
                fieldLen = CType(ImpFile.Rstemp.Fields("FNAM").DefinedSize(), Integer)
                ImpFile.Rstemp.Fields("FNAM").Value = Left(fields.FNAM, fieldLen)
                ImpFile.Rstemp.Fields("ORIGFNAM").Value = Left(fields.FNAM, fieldLen)
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") Then
            If ImpFile.Rstemp.Fields("LNAM").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("LNAM").Value = fields.LNAM
                ImpFile.Rstemp.Fields("ORIGLNAM").Value = fields.LNAM
            Else
                fieldLen = CType(ImpFile.Rstemp.Fields("LNAM").DefinedSize(), Integer)
                ImpFile.Rstemp.Fields("LNAM").Value = Left(fields.LNAM, fieldLen)
                ImpFile.Rstemp.Fields("ORIGLNAM").Value = Left(fields.LNAM, fieldLen)
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") Then
            If ImpFile.Rstemp.Fields("NAME1").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("NAME1").Value = fields.NAME1
                ImpFile.Rstemp.Fields("ORIGNAME1").Value = fields.NAME1
            Else
                fieldLen = CType(ImpFile.Rstemp.Fields("NAME1").DefinedSize(), Integer)
                ImpFile.Rstemp.Fields("NAME1").Value = Left(fields.NAME1, fieldLen)
                ImpFile.Rstemp.Fields("ORIGNAME1").Value = Left(fields.NAME1, fieldLen)
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") Then
            If ImpFile.Rstemp.Fields("NAME2").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("NAME2").Value = fields.name2
                ImpFile.Rstemp.Fields("ORIGNAME2").Value = fields.name2
            Else
                fieldLen = CType(ImpFile.Rstemp.Fields("NAME2").DefinedSize(), Integer)
                ImpFile.Rstemp.Fields("NAME2").Value = Left(fields.name2, fieldLen)
                ImpFile.Rstemp.Fields("ORIGNAME2").Value = Left(fields.name2, fieldLen)
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") Then
            If ImpFile.Rstemp.Fields("NAME3").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("NAME3").Value = fields.name3
                ImpFile.Rstemp.Fields("ORIGNAME3").Value = fields.name3
            Else
                fieldLen = CType(ImpFile.Rstemp.Fields("NAME3").DefinedSize(), Integer)
                ImpFile.Rstemp.Fields("NAME3").Value = Left(fields.name3, fieldLen)
                ImpFile.Rstemp.Fields("ORIGNAME3").Value = Left(fields.name3, fieldLen)
            End If

        End If
        ' STATUS and COMMENT are stored untrimmed in length, so a value longer than the column
        ' relies on the provider to accept or reject it.
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "STATUS") Then
            ImpFile.Rstemp.Fields("STATUS").Value = fields.Status
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "COMMENT") Then
            ImpFile.Rstemp.Fields("COMMENT").Value = fields.Comment
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "VALID") Then
            ' The flag is read from ImpFile at the time of each call, so every row added in one
            ' pass gets the same mark unless hasCorrection changes between calls.
            If ImpFile.hasCorrection Then
                ImpFile.Rstemp.Fields("VALID").Value = "M"
            Else
                ImpFile.Rstemp.Fields("VALID").Value = "U"
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "MERGEFILE") Then
            ImpFile.Rstemp.Fields("MERGEFILE").Value = -1
        End If

        ' The row is committed here. The record count is then recomputed from the database rather
        ' than incremented.
        ImpFile.Rstemp.Update()
        ImpFile.recordcount = DBADO.RecordCount(ImpFile.Rstemp, ImpFile.DbTemp)
    End Sub

    ''' <summary>
    ''' Returns a comma-separated list of labels for the fields whose trimmed length exceeds the
    ''' column's DefinedSize, or "" when all fit. Like AddSingleRecord, it also normalizes the
    ''' caller's fields through ByRef.
    ''' </summary>
    Public Function CheckNewRecordSizes(ByRef fields As modUtility.AddRecordsFields) As String
        Dim tempStr As String
        tempStr = String.Empty

        fields.ADD = If(IsDBNull(fields.ADD), "", Trim(fields.ADD))
        fields.add2 = If(IsDBNull(fields.add2), "", Trim(fields.add2))
        fields.city = If(IsDBNull(fields.city), "", Trim(fields.city))
        fields.PROV_STATE = If(IsDBNull(fields.PROV_STATE), "", Trim(fields.PROV_STATE))
        fields.PC_ZIP = If(IsDBNull(fields.PC_ZIP), "", Trim(fields.PC_ZIP))

        fields.FNAM = If(IsDBNull(fields.FNAM), "", Trim(fields.FNAM))
        fields.LNAM = If(IsDBNull(fields.LNAM), "", Trim(fields.LNAM))
        fields.NAME1 = If(IsDBNull(fields.NAME1), "", Trim(fields.NAME1))
        fields.name2 = If(IsDBNull(fields.name2), "", Trim(fields.name2))
        fields.name3 = If(IsDBNull(fields.name3), "", Trim(fields.name3))

        fields.Status = If(IsDBNull(fields.Status), "", Trim(fields.Status))
        fields.Comment = If(IsDBNull(fields.Comment), "", Trim(fields.Comment))

        If Len(fields.ADD) > ImpFile.Rstemp.Fields("ADD").DefinedSize() Then
            tempStr = tempStr & Le("Address1, ")
        End If
        If Len(fields.add2) > ImpFile.Rstemp.Fields("ADD2").DefinedSize() Then
            tempStr = tempStr & Le("Address2, ")
        End If
        If Len(fields.city) > ImpFile.Rstemp.Fields("CITY").DefinedSize() Then
            tempStr = tempStr & Le("City, ")
        End If
        ' Both modes use the labels "Province" and "PostalCode". Only the column whose size is
        ' compared changes.
        If "US_DB" = ImpFile.currentCountryMode Then
            If Len(fields.PROV_STATE) > ImpFile.Rstemp.Fields("STATE").DefinedSize() Then
                tempStr = tempStr & Le("Province, ")
            End If
            If Len(fields.PC_ZIP) > ImpFile.Rstemp.Fields("ZIP").DefinedSize() Then
                tempStr = tempStr & Le("PostalCode, ")
            End If
        Else
            If Len(fields.PROV_STATE) > ImpFile.Rstemp.Fields("PROV").DefinedSize() Then
                tempStr = tempStr & Le("Province, ")
            End If

            If Len(fields.PC_ZIP) > ImpFile.Rstemp.Fields("PC").DefinedSize() Then
                tempStr = tempStr & Le("PostalCode, ")
            End If
        End If

        ' Long Unicode text columns are never reported, matching AddSingleRecord, which stores
        ' them whole.
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") Then
            If ImpFile.Rstemp.Fields("FNAM").Type <> ADODB.DataTypeEnum.adLongVarWChar Then
                If Len(fields.FNAM) > ImpFile.Rstemp.Fields("FNAM").DefinedSize() Then
                    tempStr = tempStr & Le("FirstName, ")
                End If
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") Then
            If ImpFile.Rstemp.Fields("LNAM").Type <> ADODB.DataTypeEnum.adLongVarWChar Then
                If Len(fields.LNAM) > ImpFile.Rstemp.Fields("LNAM").DefinedSize() Then
                    tempStr = tempStr & Le("LastName, ")
                End If
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") Then
            If ImpFile.Rstemp.Fields("NAME1").Type <> ADODB.DataTypeEnum.adLongVarWChar Then
                If Len(fields.NAME1) > ImpFile.Rstemp.Fields("NAME1").DefinedSize() Then
                    ' The three name labels are appended as plain text and not passed through Le.
                    tempStr = tempStr & "Name1, "
                End If
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") Then
            If ImpFile.Rstemp.Fields("NAME2").Type <> ADODB.DataTypeEnum.adLongVarWChar Then
                If Len(fields.name2) > ImpFile.Rstemp.Fields("NAME2").DefinedSize() Then
                    tempStr = tempStr & "Name2, "
                End If
            End If
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") Then
            If ImpFile.Rstemp.Fields("NAME3").Type <> ADODB.DataTypeEnum.adLongVarWChar Then
                If Len(fields.name3) > ImpFile.Rstemp.Fields("NAME3").DefinedSize() Then
                    tempStr = tempStr & "Name3, "
                End If
            End If
        End If

        ' Unlike AddSingleRecord, there is no existence check here, so Rstemp must have Status and
        ' Comment columns or this access fails.
        If Len(fields.Status) > ImpFile.Rstemp.Fields("Status").DefinedSize() Then
            tempStr = tempStr & Le("Status, ")
        End If

        If Len(fields.Comment) > ImpFile.Rstemp.Fields("Comment").DefinedSize() Then
            tempStr = tempStr & Le("comment, ")
        End If

        ' Removes the trailing ", " from the list. For example, "Address1, City, " trims to
        ' "Address1, City," and dropping the last character gives "Address1, City". An empty list
        ' stays "".
        tempStr = Trim(tempStr)
        If Len(tempStr) <> 0 Then
            tempStr = Left(tempStr, Len(tempStr) - 1)
        End If

        CheckNewRecordSizes = tempStr

    End Function

    ''' <summary>
    ''' Walks every row from the first and, in each non-null field not named in the lists below,
    ''' replaces the value with AnsiToOem applied to FVSADODB of that field. It saves after each
    ''' field. The same recordset object is returned, left positioned at EOF.
    ''' </summary>
    Public Function ChangeWindowsToOEM(ByVal rs As ADODB.Recordset) As ADODB.Recordset

        Dim i As Integer
        Dim numfields As Integer

        numfields = rs.Fields.Count()
        ' An empty recordset has both BOF and EOF set. MoveFirst is skipped for it, and the loop
        ' below does not run.
        If Not (rs.BOF AndAlso rs.EOF) Then rs.MoveFirst()
        Dim tempStr As String

        While Not rs.EOF
            For i = 0 To numfields - 1
                If Not IsDBNull(rs.Fields.Item(i).Value()) Then
                    ' The name match ignores case because of UCase. Both Case groups leave their
                    ' columns unchanged, and only Case Else converts.
                    Select Case UCase(rs.Fields(i).Name)
                        Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", "SORTEDID", "LISTORDER", "BUN", "BAG", "ADDTYPE", "BUNTYPE", "IADDRESSID", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "RDF", "PALLET", "ISCOMMON", "PUBLEVEL"
                            'keep as is. 
                        Case "BAGBUN", "DMC", "VALID", "CORRECT", "USER_LANG"
                            'skip converting them
                        Case Else
                            tempStr = AnsiToOem(FVSADODB(rs.Fields(i)))
                            rs.Fields(i).Value = tempStr
                            rs.Update()
                            ' Lets the Windows Forms message loop run between updates, which can
                            ' be many on a large recordset.
                            Application.DoEvents()
                    End Select
                End If
            Next
            rs.MoveNext()
        End While
        Return rs
    End Function

    ''' <summary>
    ''' Moves a column's data into a new column through three steps: create the new column, copy
    ''' with UPDATE, then drop the old column. The copy must precede the drop, or the data is lost.
    ''' Returns "" on success and a message when oldFieldName is missing or newFieldName already
    ''' exists. Any exception from any step is returned as its message rather than thrown.
    ''' </summary>
    Function AlterDatabaseField(ByRef tempDB As DBADO, tableName As String, oldFieldName As String, newFieldName As String, newFieldType As ADODB.DataTypeEnum, newFieldSize As Integer, newFieldDefaultValue As String) As String
        Try
            If tempDB.DoesFieldExist(tableName, oldFieldName) AndAlso Not tempDB.DoesFieldExist(tableName, newFieldName) Then
                tempDB.CreateFieldInTable(tableName, newFieldName, newFieldType, newFieldSize, newFieldDefaultValue)
                ' Copies every row in one statement. The names are bracketed here but not in the
                ' DROP statement below.
                tempDB.Execute("UPDATE [" & tableName & "] SET [" & newFieldName & "]=[" & oldFieldName & "]")
                tempDB.Execute(String.Format("ALTER TABLE {0} DROP COLUMN {1}", tableName, oldFieldName))
            Else
                Return Lt("Invalid alter field:") & Space(1) & oldFieldName & Space(1) & Lt("does not exist or") & Space(1) & newFieldName & Space(1) & Lt("does exist.")
            End If
            Return String.Empty
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' The same add-copy-drop sequence, but the column is added with raw SQL, and
    ''' newFieldDefinition is appended after the name. For example, table T, newFieldName N and
    ''' definition "TEXT(50)" give "ALTER TABLE T ADD COLUMN N TEXT(50)".
    ''' </summary>
    Function AlterDatabaseField(ByRef tempDB As DBOLE, tableName As String, oldFieldName As String, newFieldName As String, newFieldDefinition As String) As String
        Try
            If tempDB.DoesFieldExist(tableName, oldFieldName) AndAlso Not tempDB.DoesFieldExist(tableName, newFieldName) Then
                tempDB.Execute("ALTER TABLE " & tableName & " ADD COLUMN " & newFieldName & Space(1) & newFieldDefinition)
                tempDB.Execute("UPDATE [" & tableName & "] SET [" & newFieldName & "]=[" & oldFieldName & "]")
                tempDB.Execute("ALTER TABLE " & tableName & " DROP COLUMN " & oldFieldName)
            Else
                ' The same message as the DBADO overload covers both cases, so the caller cannot
                ' tell which check failed.
                Return Lt("Invalid alter field:") & Space(1) & oldFieldName & Space(1) & Lt("does not exist or") & Space(1) & newFieldName & Space(1) & Lt("does exist.")
            End If
            Return String.Empty
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Module
