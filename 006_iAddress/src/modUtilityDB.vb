Option Compare Text

Imports ADODB
Imports System.Data.OleDb

''' <summary>
''' Option Compare Text makes the string comparisons in this module ignore case, for example "US_DB"
''' = ImpFile.currentCountryMode.
''' </summary>
Module modUtilityDB


    ''' <summary>
    ''' Parses formatted seed record strings and adds them to the database.
    ''' </summary>
    ''' <param name="seedRecords">Formatted seed records to add.</param>
    ''' <remarks>Created 03/30/2011.</remarks>
    Public Sub ParseAndSetSeedRecords(ByRef seedRecords As List(Of String))

        Dim seedRecordsArray() As String
        Dim currentSeedRecordField As AddRecordsFields
        Dim index As Integer

        ' One AddRecordsFields instance is reused for every record. The ten parsed values are
        ' overwritten each time, but status and comment are never set here, so they keep whatever
        ' the previous call left in them.
        currentSeedRecordField = New AddRecordsFields

        For index = 0 To seedRecords.Count - 1

            ' Each record needs at least ten "|"-separated parts in this order: first name, last
            ' name, Name1, Name2, Name3, address, address 2, city, province or state, postal or
            ' ZIP code. Fewer parts raise an IndexOutOfRangeException, and extra parts are
            ' ignored.
            seedRecordsArray = Split(seedRecords.Item(index), "|")

            currentSeedRecordField.Fnam = seedRecordsArray(0)
            currentSeedRecordField.Lnam = seedRecordsArray(1)
            currentSeedRecordField.Name1 = seedRecordsArray(2)
            currentSeedRecordField.Name2 = seedRecordsArray(3)
            currentSeedRecordField.Name3 = seedRecordsArray(4)
            currentSeedRecordField.Add = seedRecordsArray(5)
            currentSeedRecordField.Add2 = seedRecordsArray(6)
            currentSeedRecordField.City = seedRecordsArray(7)
            currentSeedRecordField.Prov_State = seedRecordsArray(8)
            currentSeedRecordField.pc_zip = seedRecordsArray(9)

            ' Each record is added and saved to ImpFile.Rstemp at once. A failure partway through
            ' leaves the earlier records in the table.
            AddSingleRecord(currentSeedRecordField)

        Next

    End Sub


    ''' <summary>
    ''' Adds a single record from an AddRecordsFields object to the main database.
    ''' </summary>
    Public Sub AddSingleRecord(ByRef fields As AddRecordsFields)

        Dim maxLength As Integer

        ' DBNull becomes an empty string and other values are trimmed. Because these values are
        ' written back into fields, the caller sees the trimmed values afterwards.
        fields.Add = If(IsDBNull(fields.Add), "", Trim$(fields.Add))
        fields.Add2 = If(IsDBNull(fields.Add2), "", Trim$(fields.Add2))
        fields.City = If(IsDBNull(fields.City), "", Trim$(fields.City))
        fields.Prov_State = If(IsDBNull(fields.Prov_State), "", Trim$(fields.Prov_State))
        fields.pc_zip = If(IsDBNull(fields.pc_zip), "", Trim$(fields.pc_zip))
        fields.Fnam = If(IsDBNull(fields.Fnam), "", Trim$(fields.Fnam))
        fields.Lnam = If(IsDBNull(fields.Lnam), "", Trim$(fields.Lnam))
        fields.Name1 = If(IsDBNull(fields.Name1), "", Trim$(fields.Name1))
        fields.Name2 = If(IsDBNull(fields.Name2), "", Trim$(fields.Name2))
        fields.Name3 = If(IsDBNull(fields.Name3), "", Trim$(fields.Name3))
        fields.status = If(IsDBNull(fields.status), "", Trim$(fields.status))
        fields.comment = If(IsDBNull(fields.comment), "", Trim$(fields.comment))
        fields.comment = If(IsDBNull(fields.comment), "", Trim$(fields.comment))

        ' ADD, ADD2, CITY, and the state or province and ZIP or postal columns are used without an
        ' existence check, unlike the name, status, comment, VALID and MERGEFILE columns. Each of
        ' them must exist in Rstemp.
        ImpFile.Rstemp.AddNew()

        'Add the address fields
        maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("ADD").DefinedSize)
        ' The limit is the column's DefinedSize, so a 40-character ADD column holds at most 40
        ' characters. The ORIG copy gets the same shortened value.
        ImpFile.Rstemp.Fields("ADD").Value = Microsoft.VisualBasic.Left$(fields.Add, maxLength)

        ImpFile.Rstemp.Fields("ORIGADD").Value = Microsoft.VisualBasic.Left$(fields.Add, maxLength)
        maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("ADD2").DefinedSize)

        ImpFile.Rstemp.Fields("ADD2").Value = Microsoft.VisualBasic.Left$(fields.Add2, maxLength)
        ImpFile.Rstemp.Fields("ORIGADD2").Value = Microsoft.VisualBasic.Left$(fields.Add2, maxLength)


        'Add the City
        maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("CITY").DefinedSize)
        ImpFile.Rstemp.Fields("CITY").Value = Microsoft.VisualBasic.Left$(fields.City, maxLength)
        ImpFile.Rstemp.Fields("ORIGCITY").Value = Microsoft.VisualBasic.Left$(fields.City, maxLength)

        'Add the State
        If "US_DB" = ImpFile.currentCountryMode Then

            maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("STATE").DefinedSize)
            ImpFile.Rstemp.Fields("STATE").Value = Microsoft.VisualBasic.Left$(fields.Prov_State, maxLength)
            ImpFile.Rstemp.Fields("ORIGSTATE").Value = Microsoft.VisualBasic.Left$(fields.Prov_State, maxLength)

            'Add the ZIP
            maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("ZIP").DefinedSize)
            ImpFile.Rstemp.Fields("ZIP").Value = Microsoft.VisualBasic.Left$(fields.pc_zip, maxLength)
            'Add the ZIP
            maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("ORIGZIP").DefinedSize)
            ' ORIGZIP is sized by its own DefinedSize, not by ZIP's, so the two copies can be cut
            ' at different lengths.
            ImpFile.Rstemp.Fields("ORIGZIP").Value = Microsoft.VisualBasic.Left$(fields.pc_zip, maxLength)
        Else
            'Add the Province or State
            maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("PROV").DefinedSize)
            ImpFile.Rstemp.Fields("PROV").Value = Microsoft.VisualBasic.Left$(fields.Prov_State, maxLength)
            ImpFile.Rstemp.Fields("ORIGPROV").Value = Microsoft.VisualBasic.Left$(fields.Prov_State, maxLength)

            'Add the Postal Code
            maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("PC").DefinedSize)
            ImpFile.Rstemp.Fields("PC").Value = Microsoft.VisualBasic.Left$(fields.pc_zip, maxLength)
            ' ORIGPC is sized by its own DefinedSize, not by PC's, so the two copies can be cut at
            ' different lengths.
            maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("ORIGPC").DefinedSize)
            ImpFile.Rstemp.Fields("ORIGPC").Value = Microsoft.VisualBasic.Left$(fields.pc_zip, maxLength)
        End If

        'Add the first name
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") Then
            ' Long Unicode text columns are stored without cutting. Other types are cut to
            ' DefinedSize.
            If ImpFile.Rstemp.Fields("FNAM").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("FNAM").Value = fields.Fnam
                ImpFile.Rstemp.Fields("ORIGFNAM").Value = fields.Fnam
            Else
                maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("FNAM").DefinedSize)
                ImpFile.Rstemp.Fields("FNAM").Value = Microsoft.VisualBasic.Left(fields.Fnam, maxLength)
                ImpFile.Rstemp.Fields("ORIGFNAM").Value = Microsoft.VisualBasic.Left(fields.Fnam, maxLength)
            End If
        End If

        'Add the last name
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") Then
            If ImpFile.Rstemp.Fields("LNAM").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("LNAM").Value = fields.Lnam
                ImpFile.Rstemp.Fields("ORIGLNAM").Value = fields.Lnam
            Else
                maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("LNAM").DefinedSize)
                ImpFile.Rstemp.Fields("LNAM").Value = Microsoft.VisualBasic.Left(fields.Lnam, maxLength)
                ImpFile.Rstemp.Fields("ORIGLNAM").Value = Microsoft.VisualBasic.Left(fields.Lnam, maxLength)
            End If
        End If

        'Add the name1
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") Then
            If ImpFile.Rstemp.Fields("NAME1").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("NAME1").Value = fields.Name1
                ImpFile.Rstemp.Fields("ORIGNAME1").Value = fields.Name1
            Else
                maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("NAME1").DefinedSize)
                ImpFile.Rstemp.Fields("NAME1").Value = Microsoft.VisualBasic.Left(fields.Name1, maxLength)
                ImpFile.Rstemp.Fields("ORIGNAME1").Value = Microsoft.VisualBasic.Left(fields.Name1, maxLength)
            End If
        End If

        'Add the name2
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") Then
            If ImpFile.Rstemp.Fields("NAME2").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("NAME2").Value = fields.Name2
                ImpFile.Rstemp.Fields("ORIGNAME2").Value = fields.Name2
            Else
                maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("NAME2").DefinedSize)
                ImpFile.Rstemp.Fields("NAME2").Value = Microsoft.VisualBasic.Left(fields.Name2, maxLength)
                ImpFile.Rstemp.Fields("ORIGNAME2").Value = Microsoft.VisualBasic.Left(fields.Name2, maxLength)
            End If
        End If

        'Add the name3
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") Then
            If ImpFile.Rstemp.Fields("NAME3").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                ImpFile.Rstemp.Fields("NAME3").Value = fields.Name3
                ImpFile.Rstemp.Fields("ORIGNAME3").Value = fields.Name3
            Else
                maxLength = Convert.ToInt32(ImpFile.Rstemp.Fields("NAME3").DefinedSize)
                ImpFile.Rstemp.Fields("NAME3").Value = Microsoft.VisualBasic.Left(fields.Name3, maxLength)
                ImpFile.Rstemp.Fields("ORIGNAME3").Value = Microsoft.VisualBasic.Left(fields.Name3, maxLength)
            End If
        End If

        'Add status field
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "STATUS") Then
            ImpFile.Rstemp.Fields("STATUS").Value = fields.status
        End If

        'Add comment field
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "COMMENT") Then
            ImpFile.Rstemp.Fields("COMMENT").Value = fields.comment
        End If

        'Add valid field
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "VALID") Then
            If ImpFile.hasCorrection Then
                ImpFile.Rstemp.Fields("VALID").Value = "M"
            Else
                ImpFile.Rstemp.Fields("VALID").Value = "U"
            End If
        End If

        'Add temp field
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "MERGEFILE") Then
            ImpFile.Rstemp.Fields("MERGEFILE").Value = -1
        End If

        'Update the recordset
        ImpFile.Rstemp.Update()

        ' Counted after Update so that ImpFile.recordcount includes the new record.
        ImpFile.recordcount = DBADO.RecordCount(ImpFile.Rstemp, ImpFile.DbTemp)
    End Sub


    ''' <summary>
    ''' Checks if sizes of modUtility.AddRecordsFields parameters will fit inside database.
    ''' </summary>
    ''' <Date>16 May 2013</Date>
    Public Function CheckNewRecordSizes(ByRef fields As AddRecordsFields) As String

        ' Returns an empty string when every value fits. Otherwise it returns a comma-separated
        ' list of field labels. ORIG columns are not checked.
        CheckNewRecordSizes = String.Empty

        ' comment is trimmed here too, as in AddSingleRecord, before its length check.
        fields.Add = If(IsDBNull(fields.Add), "", Trim$(fields.Add))
        fields.Add2 = If(IsDBNull(fields.Add2), "", Trim$(fields.Add2))
        fields.City = If(IsDBNull(fields.City), "", Trim$(fields.City))
        fields.Prov_State = If(IsDBNull(fields.Prov_State), "", Trim$(fields.Prov_State))
        fields.pc_zip = If(IsDBNull(fields.pc_zip), "", Trim$(fields.pc_zip))
        fields.Fnam = If(IsDBNull(fields.Fnam), "", Trim$(fields.Fnam))
        fields.Lnam = If(IsDBNull(fields.Lnam), "", Trim$(fields.Lnam))
        fields.Name1 = If(IsDBNull(fields.Name1), "", Trim$(fields.Name1))
        fields.Name2 = If(IsDBNull(fields.Name2), "", Trim$(fields.Name2))
        fields.Name3 = If(IsDBNull(fields.Name3), "", Trim$(fields.Name3))
        fields.status = If(IsDBNull(fields.status), "", Trim$(fields.status))
        fields.comment = If(IsDBNull(fields.comment), "", Trim$(fields.comment))

        'Add the address fields
        If Len(fields.Add) > ImpFile.Rstemp.Fields("ADD").DefinedSize Then
            ' A value whose length equals DefinedSize exactly passes this check. Only longer
            ' values are reported.
            CheckNewRecordSizes = CheckNewRecordSizes & Le("Address1, ")
        End If

        If Len(fields.Add2) > ImpFile.Rstemp.Fields("ADD2").DefinedSize Then
            CheckNewRecordSizes = CheckNewRecordSizes & Le("Address2, ")
        End If

        'Add the City
        If Len(fields.City) > ImpFile.Rstemp.Fields("CITY").DefinedSize Then
            CheckNewRecordSizes = CheckNewRecordSizes & Le("City, ")
        End If

        'Add the State
        If "US_DB" = ImpFile.currentCountryMode Then

            If Len(fields.Prov_State) > ImpFile.Rstemp.Fields("STATE").DefinedSize Then
                ' In US mode the STATE and ZIP columns are checked, but they are reported under
                ' the same Province and PostalCode labels as in the other mode.
                CheckNewRecordSizes = CheckNewRecordSizes & Le("Province, ")
            End If

            'Add the ZIP
            If Len(fields.pc_zip) > ImpFile.Rstemp.Fields("ZIP").DefinedSize Then
                CheckNewRecordSizes = CheckNewRecordSizes & Le("PostalCode, ")
            End If

        Else

            'Add the Province or State
            If Len(fields.Prov_State) > ImpFile.Rstemp.Fields("PROV").DefinedSize Then
                CheckNewRecordSizes = CheckNewRecordSizes & Le("Province, ")
            End If

            'Add the Postal Code
            If Len(fields.pc_zip) > ImpFile.Rstemp.Fields("PC").DefinedSize Then
                CheckNewRecordSizes = CheckNewRecordSizes & Le("PostalCode, ")
            End If

        End If

        'Add the first name
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "FNAM") Then
            ' Long Unicode text columns are never reported as too long.
            If ImpFile.Rstemp.Fields("FNAM").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                'do nothing
            Else
                If Len(fields.Fnam) > ImpFile.Rstemp.Fields("FNAM").DefinedSize Then
                    CheckNewRecordSizes = CheckNewRecordSizes & Le("FirstName, ")
                End If
            End If
        End If

        'Add the last name
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "LNAM") Then
            If ImpFile.Rstemp.Fields("LNAM").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                'do nothing
            Else
                If Len(fields.Lnam) > ImpFile.Rstemp.Fields("LNAM").DefinedSize Then
                    CheckNewRecordSizes = CheckNewRecordSizes & Le("LastName, ")
                End If
            End If
        End If

        'Add the name1
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME1") Then
            If ImpFile.Rstemp.Fields("NAME1").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                'do nothing
            Else
                If Len(fields.Name1) > ImpFile.Rstemp.Fields("NAME1").DefinedSize Then
                    CheckNewRecordSizes = CheckNewRecordSizes & "Name1, "
                End If
            End If
        End If

        'Add the name2
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME2") Then
            If ImpFile.Rstemp.Fields("NAME2").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                'do nothing
            Else
                If Len(fields.Name2) > ImpFile.Rstemp.Fields("NAME2").DefinedSize Then
                    CheckNewRecordSizes = CheckNewRecordSizes & "Name2, "
                End If
            End If
        End If

        'Add the name3
        If modSTDRecordSetUtilsADODB.DoesColumnExistInRecordset(ImpFile.Rstemp, "NAME3") Then
            If ImpFile.Rstemp.Fields("NAME3").Type = ADODB.DataTypeEnum.adLongVarWChar Then
                'do nothing
            Else
                If Len(fields.Name3) > ImpFile.Rstemp.Fields("NAME3").DefinedSize Then
                    CheckNewRecordSizes = CheckNewRecordSizes & "Name3, "
                End If
            End If
        End If

        'Add status field
        If Len(fields.status) > ImpFile.Rstemp.Fields("Status").DefinedSize Then
            ' Status and Comment are checked without an existence check, unlike the name columns,
            ' so both columns must exist in Rstemp.
            CheckNewRecordSizes = CheckNewRecordSizes & Le("Status, ")
        End If

        'Add comment field
        If Len(fields.comment) > ImpFile.Rstemp.Fields("Comment").DefinedSize Then
            CheckNewRecordSizes = CheckNewRecordSizes & Le("comment, ")
        End If

        CheckNewRecordSizes = Trim$(CheckNewRecordSizes)

        ' Each appended label ends in a comma and a space. Trim$ drops the final space, and this
        ' line then removes the final comma. Example: "Address1, City, " becomes "Address1, City,"
        ' and then "Address1, City". An empty result is returned unchanged.
        If Len(CheckNewRecordSizes) Then CheckNewRecordSizes = Left(CheckNewRecordSizes, Len(CheckNewRecordSizes) - 1)

    End Function

    ''' <summary>
    ''' Converts a Windows (Ansi) recordset to an OEM recordset so that it can be used with modIAddressPC32.
    ''' </summary>
    ''' <param name="rs">Windows (Ansi) recordset</param>
    ''' <returns>OEM recordset</returns>
    ''' <remarks>Ported from 2 special cases in iAddress 4.8 classcVUtility.bas</remarks>
    Public Function ChangeWindowsToOEM(ByVal rs As ADODB.Recordset) As ADODB.Recordset
        Dim index As Integer
        Dim str As String
        Dim i As Integer

        i = rs.Fields.Count
        ' Conversion always starts at the first record, whatever the current position is.
        If Not (rs.BOF AndAlso rs.EOF) Then rs.MoveFirst()
        While rs.EOF = False
            For index = 0 To i - 1
                If IsDBNull(rs.Fields(index).Value) = False Then
                    ' Columns in this list are left as they are, and every other non-null column
                    ' is converted. The match uses UCase, so the case of the column name does not
                    ' matter.
                    Select Case UCase(rs.Fields(index).Name)
                        Case "DF", "CITYC", "DCF", "FCP", "ADD_LOCALE", "SORTEDID", "LISTORDER", "BUN", "BAG", _
                                "ADDTYPE", "BUNTYPE", "IADDRESSID", "DUPES", "ISDUPE", "LANG", "MERGEFILE", "RDF", _
                                "PALLET", "ISCOMMON", "PUBLEVEL", "BAGBUN", "DMC", "VALID", "CORRECT", "USER_LANG"
                        Case Else
                            ' Each converted value is written back to the same field, and the
                            ' record is saved once per converted field.
                            str = AnsiToOem(FVSADODB(rs.Fields(index)))
                            rs.Fields(index).Value = str
                            rs.Update()
                            ' DoEvents lets the Windows Forms message loop run during the
                            ' row-by-row pass, so UI event handlers can run while this loop is in
                            ' progress.
                            System.Windows.Forms.Application.DoEvents()
                    End Select
                End If
            Next
            rs.MoveNext()
        End While
        ' The recordset passed in is returned, changed in place, and positioned at EOF.
        Return rs
    End Function

    ''' <summary>
    ''' Alters a database field by creating a new field, copying data from the old field to
    ''' the new field, and deleting the old field.
    ''' </summary>
    ''' <param name="tempDB">DBADO object.</param>
    ''' <param name="tableName">Name of the table in which old field resides.</param>
    ''' <param name="oldFieldName">Current name of the field being altered.</param>
    ''' <param name="newFieldName">New name of the field being altered.</param>
    ''' <param name="newFieldType">Target type of the field being altered.</param>
    ''' <param name="newFieldSize">New size of the field being altered (non-text, so use nothing).</param>
    ''' <returns>Error message or nothing if success.</returns>
    ''' <Date>12 June 2013</Date>
    Public Function AlterDatabaseField(ByRef tempDB As DBADO, ByVal tableName As String,
                                       ByVal oldFieldName As String, ByVal newFieldName As String,
                                       ByVal newFieldType As DataTypeEnum, ByVal newFieldSize As Integer,
                                       ByVal newFieldDefaultValue As String) As String

        Try
            ' Runs only when the old field exists and the new one does not. A second call after a
            ' success returns the message instead of altering the table again.
            If tempDB.DoesFieldExist(tableName, oldFieldName) AndAlso Not tempDB.DoesFieldExist(tableName, newFieldName) Then
                tempDB.CreateFieldInTable(tableName, newFieldName, newFieldType, newFieldSize, newFieldDefaultValue)
                tempDB.Execute("UPDATE [" & tableName & "] SET [" & newFieldName & "]=[" & oldFieldName & "]")
                ' The steps run in this order so the data is in the new column before the old one
                ' is dropped. If the copy or the drop throws, the new column stays in the table
                ' and the exception message is returned.
                tempDB.Execute(String.Format("ALTER TABLE {0} DROP COLUMN {1}", tableName, oldFieldName))
            Else
                Return Lt("Invalid alter field:") & Space(1) & oldFieldName & Space(1) & Lt("does not exist or") _
                            & Space(1) & newFieldName & Space(1) & Lt("does exist.")
            End If
            Return String.Empty
        Catch ex As Exception
            ' Errors are returned as text and never thrown. An empty string means success.
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Alters a database field in ole database by creating a new field, copying data from the old field to
    ''' the new field, and deleting the old field.
    ''' </summary>
    ''' <param name="tempDB">DBOLE object.</param>
    ''' <param name="tableName">Name of the table in which old field resides.</param>
    ''' <param name="oldFieldName">Current name of the field being altered.</param>
    ''' <param name="newFieldName">New name of the field being altered.</param>
    ''' <param name="newFieldDefinition">New definition of the field being altered, e.g. TEXT(254).</param>
    ''' <returns>Error message or nothing if success.</returns>
    ''' <Date>08 July 2013</Date>
    Public Function AlterDatabaseField(ByRef tempDB As DBOLE, ByVal tableName As String,
                                      ByVal oldFieldName As String, ByVal newFieldName As String,
                                      ByVal newFieldDefinition As String) As String
        Try
            ' Uses the same guard and step order as the DBADO overload, but the new column is
            ' added from a raw SQL definition such as TEXT(254).
            If tempDB.DoesFieldExist(tableName, oldFieldName) AndAlso Not tempDB.DoesFieldExist(tableName, newFieldName) Then
                tempDB.Execute("ALTER TABLE " & tableName & " ADD COLUMN " & newFieldName & Space(1) & newFieldDefinition)
                tempDB.Execute("UPDATE [" & tableName & "] SET [" & newFieldName & "]=[" & oldFieldName & "]")
                tempDB.Execute("ALTER TABLE " & tableName & " DROP COLUMN " & oldFieldName)
            Else
                Return Lt("Invalid alter field:") & Space(1) & oldFieldName & Space(1) & Lt("does not exist or") _
                            & Space(1) & newFieldName & Space(1) & Lt("does exist.")
            End If
            Return String.Empty
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Module
