''' <summary>
''' Helpers here expect an already open DBADO, except the AddDatabaseField variants that take a file
''' name, which open and close the database themselves.
''' </summary>
Module modStandardDBUtils
    ' Standard Database Utils Contains all general database types of routines
    ' Like AddDatabaseField

    '******************************************************************
    ' Database Utilities
    ' 8.28.15
    '  These routines were broken and used an atttacked database
    ' these will assume the database passed is correctly open
    '******************************************************************
    Public Function FieldExistsGeneric(ByRef fieldName As String, ByRef rs As ADODB.Recordset) As Boolean
        ' Any error while reading the field list falls through to the label and reports the field
        ' as missing.
        On Error GoTo EndSub
        If rs Is Nothing Then
            FieldExistsGeneric = False
            Exit Function
        End If
        For i As Integer = 0 To rs.Fields.Count - 1
            ' The match ignores case but not surrounding spaces.
            If rs.Fields(i).Name.ToUpper = fieldName.ToUpper Then
                Return True
            End If
        Next
EndSub:
        'field name Does Not Exist in Database
        Return False
    End Function
    Public Function getFieldSizeGeneric(ByRef fieldName As String, ByRef myrs As ADODB.Recordset) As Short
        ' return with size inofrmation
        If FieldExistsGeneric(fieldName, myrs) Then
            ' DefinedSize is narrowed to Short, so callers get at most 32767 back.
            Return CShort(Math.Min(myrs.Fields(fieldName).DefinedSize, CInt(Short.MaxValue)))
        End If
        ' 254 is the width used when the field is not found or the recordset is Nothing.
        Return 254
    End Function
    Public Function DoesQueryExist(ByRef db As DBADO, ByRef queryName As String) As Boolean
        Return db.DoesQueryExist(queryName)
    End Function
    Public Function DoesColumnExist(ByRef db As DBADO, ByRef tablename As String, ByRef Column As String) As Boolean
        'this  routine does not open the database so I could be used
        'by other apps
        Return db.DoesFieldExist(tablename, Column)
    End Function
    Public Function DoesColumnExistInRecordset(ByRef rs As ADODB.Recordset, ByRef Column As String) As Boolean
        If rs Is Nothing = False Then
            For x As Integer = 0 To rs.Fields.Count - 1
                ' Unlike FieldExistsGeneric, both names are trimmed before the case-insensitive
                ' match.
                If rs.Fields.Item(x).Name.Trim.ToUpper.Equals(Column.Trim.ToUpper) Then Return True
            Next
        End If
        Return False
    End Function

    Public Sub DropColumn(ByRef db As DBADO, ByRef tablename As String, ByRef Column As String)
        Dim sqlString As String
        'drops a column assumes opened database
        If Not db.DoesFieldExist(tablename, Column) Then Exit Sub
        ' Only the table name is bracketed; the column name goes into the statement as given.
        sqlString = "ALTER TABLE [" & tablename & "] DROP COLUMN " & Column
        db.Execute(sqlString)
    End Sub

    Public Sub DropTable(ByRef db As DBADO, ByRef tablename As String)
        If db.DoesTableExist(tablename) Then
            db.Execute("DROP TABLE [" & tablename & "]")
        End If
    End Sub
    Public Function GetPostageDateSQL(ByRef tmpdb As DBADO, ByRef mydate As Date) As String
        ' A VERSION table selects the quoted SetStandardDate string; without it, the value is
        ' formatted as a #...# date literal.
        If tmpdb.DoesTableExist("VERSION") Then
            Return "'" & SetStandardDate(mydate) & "'"
        Else
            Return mydate.ToString("#MM/dd/yyyy#")
        End If
    End Function
    Public Function AddDatabaseFieldOpen(ByRef db As DBADO, ByRef tablename As String, ByRef newField As String, ByRef newSize As Short) As Boolean
        ' gerneat PURPOSE To add a field to the database if does not exist
        Dim mytable As ADOX.Column

        ' Any failure returns False; True also covers the case where the field already existed.
        On Error GoTo EndSub
        'MDAC brings the Houdini complication of not recognizing long as long
        'but over 255 has to be memo.  Large character fields are over 0 and 255

        With db
            'add the field
            If Not .DoesFieldExist(tablename, newField) Then
                ' 255 is the limit for a text column; for example, newSize 300 is created as a
                ' long (memo) text column instead.
                If newSize <= 255 Then
                    .CreateFieldInTable(tablename, newField, ADOX.DataTypeEnum.adVarWChar, newSize, True, "", False, 0)
                Else
                    'create a memo field
                    .CreateFieldInTable(tablename, newField, ADOX.DataTypeEnum.adLongVarWChar, newSize, True, "", False, 0)
                End If
            End If
        End With
EndSubWithoutOpenFields:

        Return True
EndSub:
        Return False
    End Function
    Public Function AddDatabaseFieldOpenDouble(ByRef db As DBADO, ByRef tablename As String, ByRef newField As String) As Boolean
        ' gerneat PURPOSE To add a field to the database if does not exist
        Dim mytable As ADOX.Column

        On Error GoTo EndSub

        With db
            'add the field
            If Not .DoesFieldExist(tablename, newField) Then .CreateFieldInTable(tablename, newField, ADOX.DataTypeEnum.adDouble, 0, False, 0, False, 0)
        End With

EndSubWithoutOpenFields:

        Return True
EndSub:
        Return False
    End Function

    Public Function AddDatabaseField(ByRef DBFileName As String, ByRef tablename As String, ByRef newField As String, ByRef newSize As Short) As Boolean
        ' gernerat PURPOSE To add a field to the database if does not exist
        Dim db As DBADO = Nothing

        Try
            ' If the open throws, db stays Nothing and the Finally block skips Close.
            db = DBADO.OpenDatabase(DBFileName)
            'add the field
            If Not db.DoesFieldExist(tablename, newField) Then
                If newSize <= 255 Then
                    db.CreateFieldInTable(tablename, newField, ADOX.DataTypeEnum.adVarWChar, newSize, True, "", False, 0)
                Else
                    'create a memo field
                    db.CreateFieldInTable(tablename, newField, ADOX.DataTypeEnum.adLongVarWChar, newSize, True, "", False, 0)
                End If
            End If
            'close database
            Return True
        Catch e As Exception
            Return False
        Finally
            ' This runs on success and failure alike, so the database is always closed before
            ' returning.
            If Not db Is Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Adds an adDouble column, so no size is passed.
    ''' </summary>
    Public Function AddDatabaseFieldDouble(ByRef DBFileName As String, ByRef tablename As String, ByRef newField As String) As Boolean
        ' gernerat PURPOSE To add a field to the database if does not exist
        Dim db As DBADO = Nothing

        Try
            db = DBADO.OpenDatabase(DBFileName)
            'add the field
            If Not db.DoesFieldExist(tablename, newField) Then db.CreateFieldInTable(tablename, newField, ADOX.DataTypeEnum.adDouble, 0, False, 0, False, 0)
            'close database
            Return True
        Catch e As Exception
            Return False
        Finally
            If Not db Is Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' adInteger is a 32-bit signed column.
    ''' </summary>
    Public Function AddDatabaseFieldLong(ByRef DBFileName As String, ByRef tablename As String, ByRef newField As String) As Boolean
        ' gernerat PURPOSE To add a field to the database if does not exist
        Dim db As DBADO = Nothing

        Try
            db = DBADO.OpenDatabase(DBFileName)
            'add the field
            If Not DoesColumnExist(db, tablename, newField) Then db.CreateFieldInTable(tablename, newField, ADOX.DataTypeEnum.adInteger, 0, False, 0, False, 0)
            'close database
            Return True
        Catch e As Exception
            Return False
        Finally
            If Not db Is Nothing Then
                db.Close()
                db = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns False only when the column is missing; otherwise True, whether or not an ALTER ran.
    ''' </summary>
    Public Function ChangeColumnWidth(ByRef db As DBADO, ByRef tablename As String, ByRef columnName As String, ByRef newColumnWidth As Short) As Boolean
        Dim sqlString As String
        ' nwe routine to change the column width of character fields
        ' should work an all drivers
        If Not db.DoesFieldExist(tablename, columnName) Then Return False
        ' The ALTER is skipped when the width already matches, so repeated calls cost nothing.
        If db.TableDefs(tablename).Columns(columnName).DefinedSize <> newColumnWidth Then
            ' Table and column names are not bracketed here, unlike DropTable.
            sqlString = "ALTER TABLE " & tablename & " ALTER COLUMN " & columnName & " varchar(" & newColumnWidth.ToString & ")"
            db.Execute(sqlString)
        End If
        Return True
    End Function

    Public Function IsDatabaseOpen(ByRef db As DBADO) As Boolean
        On Error GoTo EndSub
        ' Any nonzero State counts as open; an error, such as db being Nothing, yields False.
        IsDatabaseOpen = db.State
        Exit Function
EndSub:
        IsDatabaseOpen = False
    End Function

    Public Function IsRecordsetOpen(ByRef rs As ADODB.Recordset) As Boolean
        On Error GoTo EndSub
        ' State is a bit mask that can combine open with executing or fetching, so only the open
        ' bit is tested.
        Return (rs.State And ADODB.ObjectStateEnum.adStateOpen) <> 0
EndSub:
        Return False
    End Function
    ''' <summary>
    ''' Up to seven attempts in total; Delay is given 1000, 2000 and so on up to 6000 between them.
    ''' </summary>
    Public Function openDatabaseRetry(ByRef dbrName As String, ByRef dbrReadOnly As Boolean, Optional ByRef password As String = "") As DBADO
        On Error GoTo Retry
        Dim dbrRetry As Integer

tryAgain:
        openDatabaseRetry = DBADO.OpenDatabase(dbrName, DBADO.DatabaseTypeEnum.Access2000, False, password)
        Exit Function

Retry:
        ' The retry count persists across Resume, so it bounds the loop.
        If dbrRetry < 6 Then
            System.Threading.Thread.Yield()
            dbrRetry = dbrRetry + 1
            Delay(dbrRetry * 1000)
            Resume tryAgain
        End If
        ' After the last retry, the original error number and source are raised again, with the
        ' file name appended to the description.
        Err.Raise(Err.Number, Err.Source, Err.Description & "-" & dbrName, Err.HelpFile, Err.HelpContext)
    End Function

    ''' <summary>
    ''' Returns False when the source is missing or on error. When the target exists and
    ''' updateIfExists is False, nothing changes and True is returned.
    ''' </summary>
    Public Function CopyDatabaseTable(ByRef db As DBADO, sourceTable As String, targetTable As String, updateIfExists As Boolean) As Boolean
        ' PURPOSE To copy one table to another
        Dim trs As ADODB.Recordset = Nothing
        Dim trs1 As ADODB.Recordset = Nothing
        Dim fields() As String

        If db.DoesTableExist(sourceTable) = False Then
            CopyDatabaseTable = False
            Exit Function
        End If

        Try
            ' try to make source recordset
            trs = db.OpenRecordSet(sourceTable)
            ' see if target exists

            If db.DoesTableExist(targetTable) = False Then
                ' copy the table so we only need to copy fields
                db.Execute("SELECT * INTO " & targetTable & " FROM " & sourceTable & " WHERE 1=2")
            ElseIf updateIfExists Then
                ' add fields that do not exist
                trs1 = db.OpenRecordSet(targetTable)
                ' Target names are captured before closing, so columns added below need no reopen.
                ReDim fields(trs1.Fields.Count - 1)
                For x As Integer = 0 To trs1.Fields.Count - 1
                    fields(x) = trs1.Fields(x).Name
                Next
                trs1.Close()
                trs1 = Nothing
                For x As Integer = 0 To trs.Fields.Count - 1
                    ' IsFieldInList matches exact case, so names that differ only in case are
                    ' treated as new.
                    If IsFieldInList(trs.Fields(x).Name, fields) = False Then
                        db.CopyField(sourceTable, targetTable, trs.Fields(x))

                    End If
                Next
            End If

            CopyDatabaseTable = True

        Catch e As Exception
            ' Failures are reported through GenericError as fatal before returning False.
            GenericError(Err, "IADD:2158", MessageType.mtFatal, False)
            Return False
        Finally
            If Not trs1 Is Nothing Then
                trs1.Close()
                trs1 = Nothing
            End If
            If Not trs Is Nothing Then
                trs.Close()
                trs = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Matches are exact and case-sensitive.
    ''' </summary>
    Private Function IsFieldInList(ByRef fieldName As String, ByRef list() As String) As Boolean
        For x As Integer = 0 To list.Length - 1

            If list(x) = fieldName Then
                Return True
            End If

        Next
        Return False
    End Function
    Public Sub SafeRSClose(ByRef rs As ADODB.Recordset)
        Try
            ' Close errors, such as on an already closed recordset, are ignored. The ByRef
            ' reference is always cleared.
            If Not rs Is Nothing Then rs.Close()
        Catch ex As Exception

        Finally
            rs = Nothing
        End Try
    End Sub
    Public Sub SafeDBClose(ByRef db As DBADO)
        Try
            ' Same pattern as SafeRSClose: Close errors are ignored and the caller's reference is
            ' cleared.
            If Not db Is Nothing Then db.Close()
        Catch ex As Exception

        Finally
            db = Nothing
        End Try

    End Sub
End Module
