' Stand-in for ADODB.Recordset, Fields and Field of the COM library ADODB. A recordset reads its rows
' through the OleDb stand-in (SQLite underneath) into memory and walks them; on a single-table source
' that is not read-only, AddNew / Update / Delete write each row back at once (by SQLite's rowid).
' A recordset opened with no source holds the fields appended to it (a disconnected recordset).
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace ADODB

    Public Class Field
        Private ReadOnly _rs As Recordset
        Friend ReadOnly Column As DataColumn
        Friend AdoType As DataTypeEnum
        Friend Size As Integer
        Friend Precision_ As Byte
        Friend Scale_ As Byte
        Friend Attrib As Integer

        Friend Sub New(rs As Recordset, column As DataColumn, type As DataTypeEnum, size As Integer)
            _rs = rs
            Me.Column = column
            AdoType = type
            Me.Size = size
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Column.ColumnName
            End Get
        End Property

        Public Property Value As Object
            Get
                Return _rs.GetFieldValue(Column)
            End Get
            Set(value As Object)
                _rs.SetFieldValue(Column, value)
            End Set
        End Property

        Public ReadOnly Property OriginalValue As Object
            Get
                Return _rs.GetOriginalValue(Column)
            End Get
        End Property

        ''' <summary>
        ''' Reads the same in-memory row as OriginalValue, where ADO fetches the value now stored in
        ''' the database.
        ''' </summary>
        Public ReadOnly Property UnderlyingValue As Object
            Get
                Return _rs.GetOriginalValue(Column)
            End Get
        End Property

        Public Property Type As DataTypeEnum
            Get
                Return AdoType
            End Get
            Set(value As DataTypeEnum)
                AdoType = value
            End Set
        End Property

        Public Property DefinedSize As Integer
            Get
                Return Size
            End Get
            Set(value As Integer)
                Size = value
            End Set
        End Property

        Public ReadOnly Property ActualSize As Integer
            Get
                Dim v = Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then Return 0
                If TypeOf v Is String Then Return CStr(v).Length
                If TypeOf v Is Byte() Then Return CType(v, Byte()).Length
                Return Size
            End Get
        End Property

        Public Property Precision As Byte
            Get
                Return Precision_
            End Get
            Set(value As Byte)
                Precision_ = value
            End Set
        End Property

        Public Property NumericScale As Byte
            Get
                Return Scale_
            End Get
            Set(value As Byte)
                Scale_ = value
            End Set
        End Property

        Public Property Attributes As Integer
            Get
                Return Attrib
            End Get
            Set(value As Integer)
                Attrib = value
            End Set
        End Property

        Public ReadOnly Property Properties As New Properties()

        ''' <summary>
        ''' Each call appends text to the current value. In ADO the first call after an update
        ''' overwrites the field, and binary data stays binary.
        ''' </summary>
        Public Sub AppendChunk(data As Object)
            Value = Convert.ToString(Value) & Convert.ToString(data)
        End Sub

        ''' <summary>
        ''' Every call returns the start of the value again; ADO continues from where the previous
        ''' GetChunk stopped.
        ''' </summary>
        Public Function GetChunk(length As Integer) As Object
            Dim s = Convert.ToString(Value)
            Return If(s.Length > length, s.Substring(0, length), s)
        End Function

        Public Overrides Function ToString() As String
            Return Convert.ToString(Value)
        End Function
    End Class

    Public Class Fields
        Implements IEnumerable
        Private ReadOnly _rs As Recordset
        Friend ReadOnly Items As New List(Of Field)

        Friend Sub New(rs As Recordset)
            _rs = rs
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Field
            Get
                If TypeOf index Is String Then
                    Dim name = CStr(index)
                    For Each f In Items
                        If String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase) Then Return f
                    Next
                    Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & name)
                End If
                Return Items(Convert.ToInt32(index))
            End Get
        End Property

        ''' <summary>Adds a field to a recordset that is not open yet (a disconnected recordset).</summary>
        Public Sub Append(Name As String, Type As DataTypeEnum, Optional DefinedSize As Integer = 0, Optional Attrib As FieldAttributeEnum = FieldAttributeEnum.adFldUnspecified, Optional FieldValue As Object = Nothing)
            ' FieldValue is dropped, and the attributes are stored but never applied to the field
            ' when the recordset opens, unlike ADO, which keeps both.
            _rs.AppendField(Name, Type, DefinedSize, Attrib)
        End Sub

        Public Sub Delete(index As Object)
            Items.Remove(Item(index))
        End Sub

        Public Sub Refresh()
        End Sub

        Public Sub Update()
            _rs.Update()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class Recordset
        Implements IDisposable

        Private Const RowIdColumn As String = "__rowid__"

        Private _table As DataTable
        Private _rows As New List(Of DataRow)
        Private ReadOnly _deleted As New HashSet(Of DataRow)
        Private _pos As Integer
        Private _open As Boolean
        Private _conn As Connection
        Private _ownsConnection As Boolean
        Private _sourceTable As String
        Private _editMode As EditModeEnum = EditModeEnum.adEditNone
        Private _newRow As DataRow
        Private _editValues As Dictionary(Of DataColumn, Object)
        Private _filter As Object = 0
        Private _sort As String = ""
        Private ReadOnly _fields As Fields
        Private ReadOnly _properties As New Properties()
        Private ReadOnly _pendingFields As New List(Of Tuple(Of String, DataTypeEnum, Integer, Integer))

        Public Property CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly
        Public Property LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CacheSize As Integer = 1
        Public Property PageSize As Integer = 10
        ''' <summary>
        ''' Stored only: all rows are read regardless, where ADO stops at MaxRecords rows when it is
        ''' above zero.
        ''' </summary>
        Public Property MaxRecords As Integer
        Public Property Index As String = ""
        Public Property Source As Object = ""
        Public Property MarshalOptions As Integer

        Public Sub New()
            _fields = New Fields(Me)
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return _fields
            End Get
        End Property

        ''' <summary>rs("name") and rs(0) are the recordset's Fields.</summary>
        Default Public ReadOnly Property Item(index As Object) As Field
            Get
                Return _fields(index)
            End Get
        End Property

        Public ReadOnly Property Properties As Properties
            Get
                Return _properties
            End Get
        End Property

        Public Property ActiveConnection As Object
            Get
                Return _conn
            End Get
            Set(value As Object)
                If TypeOf value Is String Then
                    Dim c As New Connection()
                    c.Open(CStr(value))
                    _conn = c
                    _ownsConnection = True
                Else
                    _conn = CType(value, Connection)
                End If
            End Set
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(_open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public ReadOnly Property EditMode As EditModeEnum
            Get
                Return _editMode
            End Get
        End Property

        ''' <summary>
        ''' Always adRecOK here; ADO reports per-record status such as new, modified or deleted.
        ''' </summary>
        Public ReadOnly Property Status As Integer
            Get
                Return RecordStatusEnum.adRecOK
            End Get
        End Property

        ' ---------------- opening ----------------

        Friend Shared Function ReturnsRows(sql As String) As Boolean
            Dim s = sql.TrimStart(" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, "("c).ToUpperInvariant()
            If s.StartsWith("TRANSFORM") OrElse s.StartsWith("PRAGMA") Then Return True
            If Not s.StartsWith("SELECT") Then Return False
            ' SELECT ... INTO makes a table and returns no rows (an INTO inside a quoted text does not count).
            s = Regex.Replace(s, "'[^']*'|""[^""]*""", "''")
            Return Not Regex.IsMatch(s, "^SELECT\b.*?\bINTO\b\s*[\[\w]", RegexOptions.Singleline) OrElse s.Contains(" INTO @")
        End Function

        Friend Shared Function FromTable(dt As DataTable, conn As Connection) As Recordset
            Dim rs As New Recordset()
            rs._conn = conn
            rs.LoadTable(dt)
            rs.LockType = LockTypeEnum.adLockReadOnly
            rs._open = True
            rs.MoveFirstQuiet()
            Return rs
        End Function

        ''' <summary>The one table a SELECT reads from, or Nothing when it reads more than one or groups.</summary>
        Private Shared Function SingleTable(sql As String) As String
            Dim m = Regex.Match(sql, "^\s*SELECT\s+(?:(?:TOP\s+\d+\s+)?)(.*?)\s+FROM\s+(\[[^\]]+\]|[\w$#.]+)\s*(?:AS\s+\w+\s*)?(?:WHERE\b.*|ORDER\s+BY\b.*|;?\s*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return Nothing
            Dim rest = sql.Substring(m.Groups(2).Index + m.Groups(2).Length)
            If Regex.IsMatch(rest, "\b(JOIN|GROUP\s+BY|UNION|HAVING)\b|,", RegexOptions.IgnoreCase) AndAlso Not Regex.IsMatch(rest, "^\s*(WHERE|ORDER)\b", RegexOptions.IgnoreCase) Then Return Nothing
            If Regex.IsMatch(rest, "\b(GROUP\s+BY|UNION|HAVING)\b", RegexOptions.IgnoreCase) Then Return Nothing
            Dim cols = m.Groups(1).Value
            If Regex.IsMatch(cols, "^\s*DISTINCT", RegexOptions.IgnoreCase) Then Return Nothing
            If Regex.IsMatch(cols, "\b(COUNT|SUM|MIN|MAX|AVG|FIRST|LAST)\s*\(", RegexOptions.IgnoreCase) Then Return Nothing
            If Regex.IsMatch(rest, "^\s*WHERE\b.*\bFROM\b", RegexOptions.IgnoreCase Or RegexOptions.Singleline) Then
                ' a subquery in the WHERE clause is fine; a second table in FROM is not (handled above)
            End If
            Return m.Groups(2).Value.Trim("["c, "]"c)
        End Function

        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            If _open Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            If CursorType <> CursorTypeEnum.adOpenUnspecified Then Me.CursorType = CursorType
            If LockType <> LockTypeEnum.adLockUnspecified Then Me.LockType = LockType
            If ActiveConnection IsNot Nothing Then Me.ActiveConnection = ActiveConnection
            If Source IsNot Nothing Then Me.Source = Source
            If TypeOf Source Is Command Then
                OpenCommand(CType(Source, Command), Nothing, Me.CursorType, Me.LockType)
                Return
            End If
            Dim src = Convert.ToString(Me.Source)
            If String.IsNullOrEmpty(src) Then
                ' A disconnected recordset made of the appended fields.
                Dim dt As New DataTable()
                For Each f In _pendingFields
                    dt.Columns.Add(f.Item1, NetType(f.Item2))
                Next
                LoadTable(dt)
                For i As Integer = 0 To _fields.Count - 1
                    _fields.Items(i).AdoType = _pendingFields(i).Item2
                    _fields.Items(i).Size = _pendingFields(i).Item3
                Next
                _open = True
                _pos = 0
                Return
            End If
            If _conn Is Nothing Then Throw New InvalidOperationException("The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            Dim sql = src
            Dim isTable = Options <> -1 AndAlso ((Options And CommandTypeEnum.adCmdTableDirect) = CommandTypeEnum.adCmdTableDirect OrElse (Options And CommandTypeEnum.adCmdTable) = CommandTypeEnum.adCmdTable)
            If (isTable AndAlso Not Regex.IsMatch(src, "^\s*SELECT\s", RegexOptions.IgnoreCase)) OrElse Not Regex.IsMatch(src, "^\s*(SELECT|TRANSFORM|\()", RegexOptions.IgnoreCase) Then
                sql = "SELECT * FROM [" & src.Trim().Trim("["c, "]"c) & "]"
            End If
            OpenSql(sql, Nothing)
        End Sub

        Friend Sub OpenCommand(cmd As Command, values As Object(), cursorType As CursorTypeEnum, lockType As LockTypeEnum)
            _conn = CType(cmd.ActiveConnection, Connection)
            Me.CursorType = cursorType
            Me.LockType = lockType
            Source = cmd.CommandText
            Using c = cmd.BuildCommand(values)
                OpenSql(c.CommandText, c)
            End Using
        End Sub

        Private Sub OpenSql(sql As String, paramSource As OleDbCommand, Optional readOnlyRetry As Boolean = False)
            _conn.EnsureOpen()
            _sourceTable = Nothing
            Dim runSql = sql
            If LockType <> LockTypeEnum.adLockReadOnly AndAlso Not readOnlyRetry Then
                _sourceTable = SingleTable(sql)
                If _sourceTable IsNot Nothing Then
                    Dim m = Regex.Match(sql, "^\s*SELECT\s+", RegexOptions.IgnoreCase)
                    runSql = sql.Substring(0, m.Length) & "[" & _sourceTable & "].rowid AS [" & RowIdColumn & "], " & sql.Substring(m.Length)
                End If
            End If
            Dim dt As New DataTable()
            Dim schema As DataTable
            Using cmd = _conn.NewCommand(runSql)
                If paramSource IsNot Nothing Then
                    For Each p As OleDbParameter In paramSource.Parameters
                        cmd.Parameters.Add(CType(p.Clone(), OleDbParameter))
                    Next
                End If
                Try
                    Using rd = cmd.ExecuteReader()
                        schema = rd.GetSchemaTable()
                        dt.Load(rd, LoadOption.OverwriteChanges)
                    End Using
                Catch ex As OleDbException
                    If _sourceTable IsNot Nothing AndAlso runSql IsNot sql Then
                        ' Not a plain table after all (a query or a view): read it read-only.
                        OpenSql(sql, paramSource, True)
                        Return
                    End If
                    _conn.Errors.Items.Add(New [Error] With {.Description = ex.Message, .Number = -2147467259})
                    Throw New System.Runtime.InteropServices.COMException(ex.Message, -2147467259)
                End Try
            End Using
            LoadTable(dt, schema)
            _open = True
            MoveFirstQuiet()
        End Sub

        Private Sub LoadTable(dt As DataTable, Optional schema As DataTable = Nothing)
            _table = dt
            For Each c As DataColumn In dt.Columns
                c.ReadOnly = False
                c.AutoIncrement = False
                c.AllowDBNull = True
                c.MaxLength = -1
            Next
            dt.Constraints.Clear()
            dt.PrimaryKey = Nothing
            _fields.Items.Clear()
            For i As Integer = 0 To dt.Columns.Count - 1
                Dim c = dt.Columns(i)
                If c.ColumnName = RowIdColumn Then Continue For
                Dim size As Integer = 0
                If schema IsNot Nothing AndAlso i < schema.Rows.Count AndAlso Not IsDBNull(schema.Rows(i)("ColumnSize")) Then size = Convert.ToInt32(schema.Rows(i)("ColumnSize"))
                Dim t = AdoTypeOf(c.DataType, size)
                If size <= 0 OrElse c.DataType IsNot GetType(String) Then size = DefaultSize(t)
                Dim f As New Field(Me, c, t, size)
                f.Attrib = FieldAttributeEnum.adFldIsNullable Or FieldAttributeEnum.adFldMayBeNull Or If(_sourceTable IsNot Nothing, FieldAttributeEnum.adFldUpdatable, 0)
                If t = DataTypeEnum.adLongVarWChar OrElse t = DataTypeEnum.adLongVarBinary Then f.Attrib = f.Attrib Or FieldAttributeEnum.adFldLong
                If t = DataTypeEnum.adDouble Then f.Precision_ = 15
                If t = DataTypeEnum.adInteger Then f.Precision_ = 10
                _fields.Items.Add(f)
            Next
            _rows = New List(Of DataRow)(dt.Rows.Cast(Of DataRow)())
            _deleted.Clear()
            ApplyFilterAndSort()
        End Sub

        Friend Sub AppendField(name As String, type As DataTypeEnum, size As Integer, attrib As Integer)
            If _open Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            _pendingFields.Add(Tuple.Create(name, type, size, attrib))
        End Sub

        Friend Shared Function AdoTypeOf(t As Type, size As Integer) As DataTypeEnum
            Select Case Type.GetTypeCode(t)
                Case TypeCode.String : Return If(size <= 0 OrElse size > 255, DataTypeEnum.adLongVarWChar, DataTypeEnum.adVarWChar)
                Case TypeCode.Int32 : Return DataTypeEnum.adInteger
                Case TypeCode.Int16 : Return DataTypeEnum.adSmallInt
                Case TypeCode.Byte : Return DataTypeEnum.adUnsignedTinyInt
                ' 64-bit integer columns report adInteger here, where ADO gives adBigInt.
                Case TypeCode.Int64 : Return DataTypeEnum.adInteger
                Case TypeCode.Single : Return DataTypeEnum.adSingle
                Case TypeCode.Double : Return DataTypeEnum.adDouble
                Case TypeCode.Decimal : Return DataTypeEnum.adCurrency
                Case TypeCode.DateTime : Return DataTypeEnum.adDate
                Case TypeCode.Boolean : Return DataTypeEnum.adBoolean
            End Select
            If t Is GetType(Byte()) Then Return DataTypeEnum.adLongVarBinary
            If t Is GetType(Guid) Then Return DataTypeEnum.adGUID
            Return DataTypeEnum.adVariant
        End Function

        Friend Shared Function NetType(t As DataTypeEnum) As Type
            Select Case t
                Case DataTypeEnum.adInteger, DataTypeEnum.adUnsignedInt : Return GetType(Integer)
                Case DataTypeEnum.adSmallInt, DataTypeEnum.adUnsignedSmallInt : Return GetType(Short)
                Case DataTypeEnum.adTinyInt, DataTypeEnum.adUnsignedTinyInt : Return GetType(Byte)
                Case DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt : Return GetType(Long)
                Case DataTypeEnum.adSingle : Return GetType(Single)
                Case DataTypeEnum.adDouble : Return GetType(Double)
                Case DataTypeEnum.adCurrency, DataTypeEnum.adDecimal, DataTypeEnum.adNumeric, DataTypeEnum.adVarNumeric : Return GetType(Decimal)
                Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTime, DataTypeEnum.adDBTimeStamp : Return GetType(DateTime)
                Case DataTypeEnum.adBoolean : Return GetType(Boolean)
                Case DataTypeEnum.adBinary, DataTypeEnum.adVarBinary, DataTypeEnum.adLongVarBinary : Return GetType(Byte())
                Case DataTypeEnum.adGUID : Return GetType(Guid)
                Case DataTypeEnum.adVariant : Return GetType(Object)
            End Select
            Return GetType(String)
        End Function

        Friend Shared Function DefaultSize(t As DataTypeEnum) As Integer
            Select Case t
                Case DataTypeEnum.adLongVarWChar, DataTypeEnum.adLongVarChar, DataTypeEnum.adLongVarBinary : Return 536870910
                Case DataTypeEnum.adInteger, DataTypeEnum.adSingle : Return 4
                Case DataTypeEnum.adSmallInt, DataTypeEnum.adBoolean : Return 2
                Case DataTypeEnum.adUnsignedTinyInt, DataTypeEnum.adTinyInt : Return 1
                Case DataTypeEnum.adDouble, DataTypeEnum.adDate, DataTypeEnum.adCurrency, DataTypeEnum.adBigInt : Return 8
                Case DataTypeEnum.adGUID : Return 16
                Case DataTypeEnum.adNumeric, DataTypeEnum.adDecimal : Return 19
            End Select
            Return 255
        End Function

        ' ---------------- position ----------------

        Private Function VisibleRows() As List(Of DataRow)
            Return _rows
        End Function

        Private Sub MoveFirstQuiet()
            _pos = 0
            SkipDeleted(1)
        End Sub

        Private Sub SkipDeleted(direction As Integer)
            While _pos >= 0 AndAlso _pos < _rows.Count AndAlso _deleted.Contains(_rows(_pos))
                _pos += direction
            End While
        End Sub

        Private Sub EnsureOpen()
            If Not _open Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                EnsureOpen()
                Return _pos >= _rows.Count OrElse _rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                EnsureOpen()
                Return _pos < 0 OrElse _rows.Count = 0
            End Get
        End Property

        ''' <summary>
        ''' Counts the rows for every cursor type; ADO returns -1 on a forward-only cursor.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                EnsureOpen()
                Return _rows.Count - _rows.Where(Function(r) _deleted.Contains(r)).Count()
            End Get
        End Property

        Public Property AbsolutePosition As Integer
            Get
                If _rows.Count = 0 Then Return PositionEnum.adPosUnknown
                If _pos < 0 Then Return PositionEnum.adPosBOF
                If _pos >= _rows.Count Then Return PositionEnum.adPosEOF
                Return _pos + 1
            End Get
            Set(value As Integer)
                FinishEdit()
                _pos = value - 1
            End Set
        End Property

        Public Property Bookmark As Object
            Get
                If _pos < 0 OrElse _pos >= _rows.Count Then Return Nothing
                Return _rows(_pos)
            End Get
            Set(value As Object)
                FinishEdit()
                Dim i = _rows.IndexOf(TryCast(value, DataRow))
                If i < 0 Then Throw New ArgumentException("Bookmark is invalid.")
                _pos = i
            End Set
        End Property

        Public Sub MoveFirst()
            EnsureOpen()
            FinishEdit()
            MoveFirstQuiet()
        End Sub

        Public Sub MoveLast()
            EnsureOpen()
            FinishEdit()
            _pos = _rows.Count - 1
            SkipDeleted(-1)
        End Sub

        Public Sub MoveNext()
            EnsureOpen()
            FinishEdit()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            _pos += 1
            SkipDeleted(1)
        End Sub

        ''' <summary>
        ''' Works whatever CursorType is, unlike ADO, where a forward-only cursor rejects moving
        ''' backwards.
        ''' </summary>
        Public Sub MovePrevious()
            EnsureOpen()
            FinishEdit()
            If BOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            _pos -= 1
            SkipDeleted(-1)
        End Sub

        Public Sub Move(NumRecords As Integer, Optional Start As Object = Nothing)
            EnsureOpen()
            FinishEdit()
            If Start IsNot Nothing AndAlso TypeOf Start Is DataRow Then _pos = _rows.IndexOf(CType(Start, DataRow))
            Dim stepDir = Math.Sign(NumRecords)
            For i As Integer = 1 To Math.Abs(NumRecords)
                _pos += stepDir
                SkipDeleted(stepDir)
            Next
            If _pos > _rows.Count Then _pos = _rows.Count
            If _pos < -1 Then _pos = -1
        End Sub

        Private Function CurrentRow() As DataRow
            EnsureOpen()
            If _editMode = EditModeEnum.adEditAdd Then Return _newRow
            If _pos < 0 OrElse _pos >= _rows.Count OrElse _deleted.Contains(_rows(_pos)) Then
                Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            End If
            Return _rows(_pos)
        End Function

        ' ---------------- values ----------------

        Friend Function GetFieldValue(c As DataColumn) As Object
            If _editMode = EditModeEnum.adEditInProgress AndAlso _editValues.ContainsKey(c) Then Return _editValues(c)
            Return CurrentRow()(c)
        End Function

        Friend Function GetOriginalValue(c As DataColumn) As Object
            Return CurrentRow()(c)
        End Function

        Friend Sub SetFieldValue(c As DataColumn, value As Object)
            If LockType = LockTypeEnum.adLockReadOnly Then Throw New InvalidOperationException("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.")
            Dim v As Object = If(value, DBNull.Value)
            If Not TypeOf v Is DBNull AndAlso c.DataType IsNot GetType(Object) AndAlso v.GetType() IsNot c.DataType Then
                Try
                    v = Convert.ChangeType(v, c.DataType, CultureInfo.CurrentCulture)
                Catch ex As Exception
                    Throw New InvalidCastException("Multiple-step operation generated errors. Check each status value.", ex)
                End Try
            End If
            If _editMode = EditModeEnum.adEditAdd Then
                _newRow(c) = v
                Return
            End If
            Dim row = CurrentRow()
            If _editMode = EditModeEnum.adEditNone Then
                _editMode = EditModeEnum.adEditInProgress
                _editValues = New Dictionary(Of DataColumn, Object)
            End If
            _editValues(c) = v
        End Sub

        ' ---------------- changes ----------------

        Private Sub FinishEdit()
            ' ADO saves a pending edit or addition when the cursor moves.
            If _editMode <> EditModeEnum.adEditNone Then Update()
        End Sub

        Public Sub AddNew(Optional FieldList As Object = Nothing, Optional Values As Object = Nothing)
            EnsureOpen()
            If LockType = LockTypeEnum.adLockReadOnly Then Throw New InvalidOperationException("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.")
            FinishEdit()
            _newRow = _table.NewRow()
            _editMode = EditModeEnum.adEditAdd
            If FieldList IsNot Nothing Then
                Dim names = If(TypeOf FieldList Is Array, CType(FieldList, Array).Cast(Of Object).ToArray(), New Object() {FieldList})
                Dim vals = If(TypeOf Values Is Array, CType(Values, Array).Cast(Of Object).ToArray(), New Object() {Values})
                For i As Integer = 0 To names.Length - 1
                    _fields(names(i)).Value = vals(i)
                Next
                Update()
            End If
        End Sub

        Public Sub CancelUpdate()
            _editMode = EditModeEnum.adEditNone
            _newRow = Nothing
            _editValues = Nothing
        End Sub

        Private Function Writable() As Boolean
            Return _sourceTable IsNot Nothing AndAlso _conn IsNot Nothing AndAlso _table.Columns.Contains(RowIdColumn)
        End Function

        Public Sub Update(Optional Fields As Object = Nothing, Optional Values As Object = Nothing)
            EnsureOpen()
            If Fields IsNot Nothing Then
                Dim names = If(TypeOf Fields Is Array, CType(Fields, Array).Cast(Of Object).ToArray(), New Object() {Fields})
                Dim vals = If(TypeOf Values Is Array, CType(Values, Array).Cast(Of Object).ToArray(), New Object() {Values})
                For i As Integer = 0 To names.Length - 1
                    _fields(names(i)).Value = vals(i)
                Next
            End If
            Select Case _editMode
                Case EditModeEnum.adEditAdd
                    Dim row = _newRow
                    _editMode = EditModeEnum.adEditNone
                    _newRow = Nothing
                    ' When the source is not one plain table, an added row stays only in this
                    ' recordset and nothing reaches the database, without an error; ADO writes
                    ' through the provider or raises an error.
                    If Writable() Then
                        Dim cols = _table.Columns.Cast(Of DataColumn).Where(Function(c) c.ColumnName <> RowIdColumn AndAlso Not IsDBNull(row(c))).ToList()
                        Dim sql = "INSERT INTO [" & _sourceTable & "] (" & String.Join(", ", cols.Select(Function(c) "[" & c.ColumnName & "]")) & ") VALUES (" & String.Join(", ", cols.Select(Function(c) "?")) & ")"
                        If cols.Count = 0 Then sql = "INSERT INTO [" & _sourceTable & "] DEFAULT VALUES"
                        Using cmd = _conn.NewCommand(sql)
                            For Each c In cols
                                cmd.Parameters.AddWithValue("?", row(c))
                            Next
                            cmd.ExecuteNonQuery()
                        End Using
                        Using cmd = _conn.NewCommand("SELECT last_insert_rowid()")
                            row(RowIdColumn) = cmd.ExecuteScalar()
                        End Using
                        Reload(row)
                    End If
                    _table.Rows.Add(row)
                    row.AcceptChanges()
                    _rows.Add(row)
                    _pos = _rows.Count - 1
                Case EditModeEnum.adEditInProgress
                    Dim row = _rows(_pos)
                    Dim changes = _editValues
                    _editMode = EditModeEnum.adEditNone
                    _editValues = Nothing
                    If Writable() AndAlso changes.Count > 0 Then
                        Dim sql = "UPDATE [" & _sourceTable & "] SET " & String.Join(", ", changes.Keys.Select(Function(c) "[" & c.ColumnName & "] = ?")) & " WHERE rowid = ?"
                        Using cmd = _conn.NewCommand(sql)
                            For Each kv In changes
                                cmd.Parameters.AddWithValue("?", kv.Value)
                            Next
                            cmd.Parameters.AddWithValue("?", row(RowIdColumn))
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                    For Each kv In changes
                        row(kv.Key) = kv.Value
                    Next
                    row.AcceptChanges()
            End Select
        End Sub

        ''' <summary>Reads a written row back, so that AutoNumber and default values show.</summary>
        Private Sub Reload(row As DataRow)
            Dim cols = _table.Columns.Cast(Of DataColumn).Where(Function(c) c.ColumnName <> RowIdColumn).ToList()
            Using cmd = _conn.NewCommand("SELECT " & String.Join(", ", cols.Select(Function(c) "[" & c.ColumnName & "]")) & " FROM [" & _sourceTable & "] WHERE rowid = ?")
                cmd.Parameters.AddWithValue("?", row(RowIdColumn))
                Using rd = cmd.ExecuteReader()
                    If rd.Read() Then
                        For i As Integer = 0 To cols.Count - 1
                            Dim v = rd.GetValue(i)
                            Try
                                row(cols(i)) = v
                            Catch ex As ArgumentException
                            End Try
                        Next
                    End If
                End Using
            End Using
        End Sub

        Public Sub UpdateBatch(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll)
            ' Update already writes each row at once, so there is no batch left to send; ADO with
            ' batch locking holds changes until this call.
            FinishEdit()
        End Sub

        Public Sub CancelBatch(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll)
            ' Only drops the pending edit, and rows already written stay in the database, unlike
            ' ADO, where batch changes not yet sent are discarded.
            CancelUpdate()
        End Sub

        Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            EnsureOpen()
            If LockType = LockTypeEnum.adLockReadOnly Then Throw New InvalidOperationException("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.")
            If _editMode = EditModeEnum.adEditAdd Then CancelUpdate() : Return
            _editMode = EditModeEnum.adEditNone
            Dim targets As New List(Of DataRow)
            If AffectRecords = AffectEnum.adAffectCurrent Then
                targets.Add(CurrentRow())
            Else
                targets.AddRange(_rows.Where(Function(r) Not _deleted.Contains(r)))
            End If
            For Each row In targets
                If Writable() Then
                    Using cmd = _conn.NewCommand("DELETE FROM [" & _sourceTable & "] WHERE rowid = ?")
                        cmd.Parameters.AddWithValue("?", row(RowIdColumn))
                        cmd.ExecuteNonQuery()
                    End Using
                End If
                _deleted.Add(row)
            Next
        End Sub

        Public Sub Requery(Optional Options As Integer = -1)
            EnsureOpen()
            Dim src = Convert.ToString(Source)
            Dim conn = _conn
            Dim owns = _ownsConnection
            _open = False
            _ownsConnection = False
            Open(src, conn, CursorType, LockType, Options)
            _ownsConnection = owns
        End Sub

        ''' <summary>
        ''' Does nothing here; ADO re-reads the current values from the database.
        ''' </summary>
        Public Sub Resync(Optional AffectRecords As AffectEnum = AffectEnum.adAffectAll, Optional ResyncValues As Integer = 2)
        End Sub

        ' ---------------- filter, sort, find, seek ----------------

        Public Property Filter As Object
            Get
                Return _filter
            End Get
            Set(value As Object)
                FinishEdit()
                _filter = value
                ApplyFilterAndSort()
                MoveFirstQuiet()
            End Set
        End Property

        Public Property Sort As String
            Get
                Return _sort
            End Get
            Set(value As String)
                FinishEdit()
                _sort = If(value, "")
                ApplyFilterAndSort()
                MoveFirstQuiet()
            End Set
        End Property

        Private Sub ApplyFilterAndSort()
            If _table Is Nothing Then Return
            Dim expr As String = ""
            ' Only a string criterion filters here. A FilterGroupEnum constant or an array of
            ' bookmarks leaves every row shown, where ADO would restrict the rows.
            If TypeOf _filter Is String Then expr = CStr(_filter)
            Dim rows = _table.Select(expr, _sort.Replace("[", "").Replace("]", ""))
            _rows = rows.Where(Function(r) Not _deleted.Contains(r)).ToList()
        End Sub

        Public Sub Find(Criteria As String, Optional SkipRecords As Integer = 0, Optional SearchDirection As SearchDirectionEnum = SearchDirectionEnum.adSearchForward, Optional Start As Object = Nothing)
            EnsureOpen()
            FinishEdit()
            ' The criteria go to DataTable.Select, which takes compound AND/OR expressions; ADO's
            ' Find rejects these and allows one column per criterion.
            Dim matches = New HashSet(Of DataRow)(_table.Select(Criteria))
            Dim i = If(Start IsNot Nothing AndAlso TypeOf Start Is DataRow, _rows.IndexOf(CType(Start, DataRow)), _pos)
            i += SkipRecords * CInt(SearchDirection)
            While i >= 0 AndAlso i < _rows.Count
                If matches.Contains(_rows(i)) AndAlso Not _deleted.Contains(_rows(i)) Then _pos = i : Return
                i += CInt(SearchDirection)
            End While
            _pos = If(SearchDirection = SearchDirectionEnum.adSearchForward, _rows.Count, -1)
        End Sub

        ''' <summary>Moves to the first row whose Index columns equal KeyValues (the index of the source table).</summary>
        Public Sub Seek(KeyValues As Object, Optional SeekOption As SeekEnum = SeekEnum.adSeekFirstEQ)
            EnsureOpen()
            FinishEdit()
            Dim cols As New List(Of String)
            If _conn IsNot Nothing AndAlso _sourceTable IsNot Nothing Then
                Dim dt = _conn.Inner.GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, New Object() {Nothing, Nothing, Index, Nothing, _sourceTable})
                For Each r As DataRow In dt.Rows
                    cols.Add(Convert.ToString(r("COLUMN_NAME")))
                Next
            End If
            If cols.Count = 0 Then cols.Add(Index)
            Dim keys = If(TypeOf KeyValues Is Array, CType(KeyValues, Array).Cast(Of Object).ToArray(), New Object() {KeyValues})
            ' SeekOption is ignored, so this finds only the first row equal to the keys, comparing
            ' them as text without case. ADO also supports before, after, greater and less seeks
            ' and compares typed values.
            For i As Integer = 0 To _rows.Count - 1
                If _deleted.Contains(_rows(i)) Then Continue For
                Dim ok = True
                For k As Integer = 0 To Math.Min(keys.Length, cols.Count) - 1
                    If Not String.Equals(Convert.ToString(_rows(i)(cols(k))), Convert.ToString(keys(k)), StringComparison.OrdinalIgnoreCase) Then ok = False : Exit For
                Next
                If ok Then _pos = i : Return
            Next
            _pos = _rows.Count
        End Sub

        Public Function Supports(CursorOptions As CursorOptionEnum) As Boolean
            ' Every other option is reported as supported whatever the cursor type, where ADO
            ' answers from the cursor, for instance no adMovePrevious on a forward-only cursor.
            If LockType = LockTypeEnum.adLockReadOnly AndAlso (CursorOptions = CursorOptionEnum.adAddNew OrElse CursorOptions = CursorOptionEnum.adDelete OrElse CursorOptions = CursorOptionEnum.adUpdate) Then Return False
            Return True
        End Function

        ' ---------------- whole-set reads ----------------

        Public Function GetRows(Optional Rows As Integer = -1, Optional Start As Object = Nothing, Optional Fields As Object = Nothing) As Object
            EnsureOpen()
            Dim list As New List(Of DataRow)
            ' Start and Fields are ignored here, unlike ADO, so rows are read from the current
            ' position with every field.
            While Not EOF AndAlso (Rows < 0 OrElse list.Count < Rows)
                list.Add(_rows(_pos))
                MoveNext()
            End While
            Dim result(_fields.Count - 1, list.Count - 1) As Object
            For r As Integer = 0 To list.Count - 1
                For f As Integer = 0 To _fields.Count - 1
                    result(f, r) = list(r)(_fields.Items(f).Column)
                Next
            Next
            Return result
        End Function

        Public Function GetString(Optional StringFormat As StringFormatEnum = StringFormatEnum.adClipString, Optional NumRows As Integer = -1, Optional ColumnDelimeter As String = vbTab, Optional RowDelimeter As String = vbCr, Optional NullExpr As String = "") As String
            EnsureOpen()
            Dim sb As New Text.StringBuilder()
            Dim n = 0
            While Not EOF AndAlso (NumRows < 0 OrElse n < NumRows)
                Dim row = _rows(_pos)
                sb.Append(String.Join(ColumnDelimeter, _fields.Items.Select(Function(f) If(IsDBNull(row(f.Column)), NullExpr, Convert.ToString(row(f.Column))))))
                sb.Append(RowDelimeter)
                n += 1
                MoveNext()
            End While
            Return sb.ToString()
        End Function

        ''' <summary>The rows from the current one on, as OleDbDataAdapter.Fill(DataTable, recordset) reads them.</summary>
        Public Function GetDataReader() As IDataReader
            EnsureOpen()
            Dim dt As New DataTable()
            For Each f In _fields.Items
                dt.Columns.Add(f.Name, f.Column.DataType)
            Next
            While Not EOF
                Dim row = _rows(_pos)
                dt.Rows.Add(_fields.Items.Select(Function(f) row(f.Column)).ToArray())
                MoveNext()
            End While
            Return dt.CreateDataReader()
        End Function

        Public Function Clone(Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified) As Recordset
            EnsureOpen()
            Dim rs As New Recordset()
            rs._conn = _conn
            rs._sourceTable = _sourceTable
            rs.Source = Source
            rs.CursorType = CursorType
            rs.LockType = If(LockType = LockTypeEnum.adLockUnspecified, Me.LockType, LockType)
            rs._table = _table
            rs._fields.Items.AddRange(_fields.Items.Select(Function(f) New Field(rs, f.Column, f.AdoType, f.Size) With {.Attrib = f.Attrib}))
            rs._rows = New List(Of DataRow)(_table.Rows.Cast(Of DataRow))
            rs._open = True
            rs.MoveFirstQuiet()
            Return rs
        End Function

        Public Function NextRecordset(Optional ByRef RecordsAffected As Object = Nothing) As Recordset
            ' Always Nothing here, where ADO returns the next result of a multi-statement command.
            Return Nothing
        End Function

        Public Sub Save(Optional Destination As Object = Nothing, Optional PersistFormat As PersistFormatEnum = PersistFormatEnum.adPersistADTG)
            EnsureOpen()
            Dim dt As New DataTable("Recordset")
            For Each f In _fields.Items
                dt.Columns.Add(f.Name, f.Column.DataType)
            Next
            For Each row In _rows.Where(Function(r) Not _deleted.Contains(r))
                dt.Rows.Add(_fields.Items.Select(Function(f) row(f.Column)).ToArray())
            Next
            ' PersistFormat is ignored. The rows go out as DataTable XML with its schema, to
            ' Destination taken as a file path, not in ADTG or ADO's XML layout, so ADO cannot
            ' reopen the file.
            dt.WriteXml(Convert.ToString(Destination), XmlWriteMode.WriteSchema)
        End Sub

        Public Sub Cancel()
        End Sub

        Public Sub Close()
            If Not _open Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            ' A pending edit is dropped without error, where ADO raises an error when Close is
            ' called during an edit.
            If _editMode <> EditModeEnum.adEditNone Then CancelUpdate()
            _open = False
            _rows = New List(Of DataRow)
            _table = Nothing
            _fields.Items.Clear()
            If _ownsConnection AndAlso _conn IsNot Nothing AndAlso _conn.State = ObjectStateEnum.adStateOpen Then _conn.Close()
            _ownsConnection = False
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _open Then Close()
        End Sub
    End Class

End Namespace
