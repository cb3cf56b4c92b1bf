' Stand-in for the COM library ADOX (ADO Extensions for DDL and Security): Catalog, Tables, Table,
' Columns, Column, Indexes, Index and their enums, as far as the program uses them. The catalog
' works on an ADODB.Connection of stubs/ADODB; Catalog.Create makes an empty database file (SQLite),
' Tables.Append issues CREATE TABLE, Columns.Append on a stored table ALTER TABLE ... ADD COLUMN,
' Indexes.Append CREATE INDEX, all in Jet's SQL through the OleDb stand-in.
Imports System.Data.OleDb
Imports System.Globalization

Namespace ADOX

    Public Enum DataTypeEnum
        adEmpty = 0
        adTinyInt = 16
        adSmallInt = 2
        adInteger = 3
        adBigInt = 20
        adUnsignedTinyInt = 17
        adUnsignedSmallInt = 18
        adUnsignedInt = 19
        adUnsignedBigInt = 21
        adSingle = 4
        adDouble = 5
        adCurrency = 6
        adDecimal = 14
        adNumeric = 131
        adBoolean = 11
        adError = 10
        adUserDefined = 132
        adVariant = 12
        adIDispatch = 9
        adIUnknown = 13
        adGUID = 72
        adDate = 7
        adDBDate = 133
        adDBTime = 134
        adDBTimeStamp = 135
        adBSTR = 8
        adChar = 129
        adVarChar = 200
        adLongVarChar = 201
        adWChar = 130
        adVarWChar = 202
        adLongVarWChar = 203
        adBinary = 128
        adVarBinary = 204
        adLongVarBinary = 205
        adChapter = 136
        adFileTime = 64
        adPropVariant = 138
        adVarNumeric = 139
    End Enum

    Public Enum AllowNullsEnum
        adIndexNullsAllow = 0
        adIndexNullsDisallow = 1
        adIndexNullsIgnore = 2
        adIndexNullsIgnoreAny = 4
    End Enum

    <Flags>
    Public Enum ColumnAttributesEnum
        adColFixed = 1
        adColNullable = 2
    End Enum

    Public Enum KeyTypeEnum
        adKeyPrimary = 1
        adKeyForeign = 2
        adKeyUnique = 3
    End Enum

    Public Class Catalog
        Private _conn As ADODB.Connection
        Private _tables As Tables

        ''' <summary>An ADODB.Connection, or a connection string that opens one.</summary>
        Public Property ActiveConnection As Object
            Get
                Return _conn
            End Get
            Set(value As Object)
                If TypeOf value Is String Then
                    Dim c As New ADODB.Connection()
                    c.Open(CStr(value))
                    _conn = c
                Else
                    _conn = CType(value, ADODB.Connection)
                End If
                _tables = Nothing
            End Set
        End Property

        Friend ReadOnly Property Connection As ADODB.Connection
            Get
                If _conn Is Nothing OrElse _conn.State <> ADODB.ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("Operation is not allowed on an object referencing a closed or invalid connection.")
                Return _conn
            End Get
        End Property

        ''' <summary>Makes a new, empty database at the connection string's Data Source and connects to it.</summary>
        Public Function Create(ConnectString As String) As Object
            Dim props = OleDbConnection.ParseConnectionString(ConnectString)
            Dim path = OleDbConnection.GetProp(props, "data source").Trim().Trim(""""c)
            If String.IsNullOrWhiteSpace(path) Then Throw New ArgumentException("No Data Source in the connection string.")
            If IO.File.Exists(path) Then Throw New System.Runtime.InteropServices.COMException("Database already exists.", -2147217897)
            ' An empty file is an empty SQLite database.
            IO.File.WriteAllBytes(path, New Byte() {})
            Dim c As New ADODB.Connection()
            c.Open(ConnectString)
            _conn = c
            _tables = Nothing
            Return c
        End Function

        Public ReadOnly Property Tables As Tables
            Get
                If _tables Is Nothing Then _tables = New Tables(Me)
                _tables.Refresh()
                Return _tables
            End Get
        End Property

        Friend Sub Execute(sql As String)
            Using cmd = Connection.NewCommand(sql)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

    Public Class Tables
        Implements IEnumerable
        Private ReadOnly _catalog As Catalog
        Private ReadOnly _items As New List(Of Table)

        Friend Sub New(catalog As Catalog)
            _catalog = catalog
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Table
            Get
                If TypeOf index Is String Then
                    Dim t = _items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                    ' A name that is not in the collection throws IndexOutOfRangeException in this
                    ' stub, and Columns and Indexes below do the same. ADOX, reached through COM
                    ' interop, raises a COMException instead, so code that catches one exception
                    ' type will not catch the other.
                    If t Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                    Return t
                End If
                Return _items(Convert.ToInt32(index))
            End Get
        End Property

        Public Sub Refresh()
            Dim names As New List(Of String)
            For Each r As DataRow In _catalog.Connection.Inner.GetSchema("Tables").Rows
                names.Add(Convert.ToString(r("TABLE_NAME")))
            Next
            _items.RemoveAll(Function(t) Not names.Contains(t.Name, StringComparer.OrdinalIgnoreCase))
            For Each n In names
                If Not _items.Any(Function(t) String.Equals(t.Name, n, StringComparison.OrdinalIgnoreCase)) Then
                    _items.Add(New Table() With {.Name = n, .ParentCatalog = _catalog, .Stored = True})
                End If
            Next
        End Sub

        ''' <summary>Creates the table in the database with its columns, then its indexes.</summary>
        Public Sub Append(Item As Object)
            Dim t = CType(Item, Table)
            t.ParentCatalog = _catalog
            Dim defs = t.Columns.Items.Select(Function(c) c.ToSql()).ToList()
            If defs.Count = 0 Then Throw New InvalidOperationException("A table must have at least one column.")
            _catalog.Execute("CREATE TABLE [" & t.Name & "] (" & String.Join(", ", defs) & ")")
            Dim pending = t.Indexes.Items.ToList()
            t.Stored = True
            For Each ix In pending
                t.Indexes.Create(ix)
            Next
            Refresh()
        End Sub

        Public Sub Delete(Item As Object)
            Dim t = Me.Item(Item)
            _catalog.Execute("DROP TABLE [" & t.Name & "]")
            Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Table
        Private _columns As Columns
        Private _indexes As Indexes
        Friend Stored As Boolean
        Public Property Name As String = ""
        Public Property ParentCatalog As Catalog
        Public ReadOnly Property Properties As New ADODB.Properties()

        Public ReadOnly Property Type As String
            Get
                ' Every table reports TABLE in this stub. ADOX also reports VIEW, SYSTEM TABLE,
                ' ACCESS TABLE and other kinds, so a filter on Type = "TABLE" keeps every entry
                ' here.
                Return "TABLE"
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                If _columns Is Nothing Then _columns = New Columns(Me)
                If Stored Then _columns.Refresh()
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Indexes As Indexes
            Get
                If _indexes Is Nothing Then _indexes = New Indexes(Me)
                If Stored Then _indexes.Refresh()
                Return _indexes
            End Get
        End Property

        Friend Function Inner() As OleDbConnection
            Return ParentCatalog.Connection.Inner
        End Function
    End Class

    Public Class Column
        Public Property Name As String = ""
        Public Property Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public Property DefinedSize As Integer
        Public Property Precision As Integer
        Public Property NumericScale As Byte
        Public Property Attributes As ColumnAttributesEnum
        Public Property ParentCatalog As Catalog
        Public Property RelatedColumn As String = ""
        Public Property SortOrder As Integer = 1
        Public ReadOnly Property Properties As New ADODB.Properties()

        ''' <summary>The Jet column definition for CREATE TABLE / ALTER TABLE ADD COLUMN.</summary>
        Friend Function ToSql() As String
            Dim auto = Properties.Find("AutoIncrement")
            Dim isAuto = auto IsNot Nothing AndAlso auto.Value IsNot Nothing AndAlso Convert.ToBoolean(auto.Value)
            Dim typeText As String
            Select Case Type
                Case DataTypeEnum.adVarWChar, DataTypeEnum.adWChar, DataTypeEnum.adVarChar, DataTypeEnum.adChar, DataTypeEnum.adBSTR
                    typeText = "TEXT(" & If(DefinedSize > 0 AndAlso DefinedSize <= 255, DefinedSize, 255).ToString() & ")"
                Case DataTypeEnum.adLongVarWChar, DataTypeEnum.adLongVarChar
                    typeText = "MEMO"
                Case DataTypeEnum.adInteger, DataTypeEnum.adUnsignedInt, DataTypeEnum.adBigInt, DataTypeEnum.adUnsignedBigInt
                    typeText = If(isAuto, "COUNTER", "LONG")
                Case DataTypeEnum.adSmallInt, DataTypeEnum.adUnsignedSmallInt
                    typeText = "SHORT"
                Case DataTypeEnum.adTinyInt, DataTypeEnum.adUnsignedTinyInt
                    typeText = "BYTE"
                Case DataTypeEnum.adSingle
                    typeText = "SINGLE"
                Case DataTypeEnum.adDouble
                    typeText = "DOUBLE"
                Case DataTypeEnum.adCurrency
                    typeText = "CURRENCY"
                Case DataTypeEnum.adNumeric, DataTypeEnum.adDecimal, DataTypeEnum.adVarNumeric
                    typeText = "DECIMAL(" & If(Precision > 0, Precision, 18).ToString() & "," & NumericScale.ToString() & ")"
                Case DataTypeEnum.adDate, DataTypeEnum.adDBDate, DataTypeEnum.adDBTime, DataTypeEnum.adDBTimeStamp
                    typeText = "DATETIME"
                Case DataTypeEnum.adBoolean
                    typeText = "YESNO"
                Case DataTypeEnum.adGUID
                    typeText = "GUID"
                Case DataTypeEnum.adBinary, DataTypeEnum.adVarBinary, DataTypeEnum.adLongVarBinary
                    typeText = "OLEOBJECT"
                Case Else
                    typeText = "TEXT(255)"
            End Select
            ' Attributes is never read, so every column is created without NOT NULL whether or not
            ' adColNullable is set. ADOX on the Jet provider makes a column required unless
            ' adColNullable is set.
            Dim sql = "[" & Name & "] " & typeText
            Dim def = Properties.Find("Default")
            If def IsNot Nothing AndAlso def.Value IsNot Nothing AndAlso Not TypeOf def.Value Is DBNull Then
                Dim v = def.Value
                If TypeOf v Is Boolean Then
                    sql &= " DEFAULT " & If(CBool(v), "-1", "0")
                ElseIf TypeOf v Is String Then
                    Dim s = CStr(v)
                    If s.Length >= 2 AndAlso (s.StartsWith("""") AndAlso s.EndsWith("""") OrElse s.StartsWith("'") AndAlso s.EndsWith("'")) Then s = s.Substring(1, s.Length - 2)
                    sql &= " DEFAULT '" & s.Replace("'", "''") & "'"
                Else
                    sql &= " DEFAULT " & Convert.ToString(v, CultureInfo.InvariantCulture)
                End If
            End If
            Return sql
        End Function
    End Class

    Public Class Columns
        Implements IEnumerable
        Private ReadOnly _owner As Object
        Friend ReadOnly Items As New List(Of Column)

        Friend Sub New(owner As Object)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Column
            Get
                If TypeOf index Is String Then
                    Dim c = Items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                    If c Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                    Return c
                End If
                Return Items(Convert.ToInt32(index))
            End Get
        End Property

        Friend Sub Refresh()
            Dim t = TryCast(_owner, Table)
            If t Is Nothing Then Return
            Items.Clear()
            Dim dt = t.Inner().GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, t.Name, Nothing})
            For Each r As DataRow In dt.Rows
                Dim c As New Column() With {.Name = Convert.ToString(r("COLUMN_NAME")), .ParentCatalog = t.ParentCatalog}
                Dim oleType = CType(Convert.ToInt32(r("DATA_TYPE")), OleDbType)
                c.Type = CType(CInt(oleType), DataTypeEnum)
                If oleType = OleDbType.VarWChar AndAlso Not IsDBNull(r("CHARACTER_MAXIMUM_LENGTH")) Then c.DefinedSize = Convert.ToInt32(r("CHARACTER_MAXIMUM_LENGTH"))
                If Convert.ToBoolean(r("IS_NULLABLE")) Then c.Attributes = ColumnAttributesEnum.adColNullable
                If Not IsDBNull(r("COLUMN_DEFAULT")) Then c.Properties("Default").Value = r("COLUMN_DEFAULT")
                Items.Add(c)
            Next
        End Sub

        ''' <summary>Adds a column: to a stored table at once (ALTER TABLE), to a new table or index in memory.</summary>
        Public Sub Append(Item As Object, Optional Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional DefinedSize As Integer = 0)
            Dim c As Column
            If TypeOf Item Is String Then
                c = New Column() With {.Name = CStr(Item), .Type = Type, .DefinedSize = DefinedSize}
            Else
                c = CType(Item, Column)
            End If
            Dim t = TryCast(_owner, Table)
            If t IsNot Nothing AndAlso t.Stored Then
                t.ParentCatalog.Execute("ALTER TABLE [" & t.Name & "] ADD COLUMN " & c.ToSql())
                Refresh()
            Else
                Items.Add(c)
            End If
        End Sub

        Public Sub Delete(Item As Object)
            Dim c = Me.Item(Item)
            Dim t = TryCast(_owner, Table)
            If t IsNot Nothing AndAlso t.Stored Then
                t.ParentCatalog.Execute("ALTER TABLE [" & t.Name & "] DROP COLUMN [" & c.Name & "]")
                Refresh()
            Else
                Items.Remove(c)
            End If
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Index
        Private ReadOnly _columns As New Columns(Me)
        Public Property Name As String = ""
        Public Property Unique As Boolean
        Public Property PrimaryKey As Boolean
        Public Property Clustered As Boolean
        Public Property IndexNulls As AllowNullsEnum = AllowNullsEnum.adIndexNullsDisallow
        Public ReadOnly Property Properties As New ADODB.Properties()
        Public ReadOnly Property Columns As Columns
            Get
                Return _columns
            End Get
        End Property
    End Class

    Public Class Indexes
        Implements IEnumerable
        Private ReadOnly _table As Table
        Friend ReadOnly Items As New List(Of Index)

        Friend Sub New(table As Table)
            _table = table
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Index
            Get
                If TypeOf index Is String Then
                    Dim ix = Items.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                    If ix Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                    Return ix
                End If
                Return Items(Convert.ToInt32(index))
            End Get
        End Property

        Friend Sub Refresh()
            Items.Clear()
            Dim dt = _table.Inner().GetOleDbSchemaTable(OleDbSchemaGuid.Indexes, New Object() {Nothing, Nothing, Nothing, Nothing, _table.Name})
            For Each r As DataRow In dt.Rows
                Dim name = Convert.ToString(r("INDEX_NAME"))
                Dim ix = Items.FirstOrDefault(Function(x) x.Name = name)
                If ix Is Nothing Then
                    ix = New Index() With {.Name = name, .Unique = Convert.ToBoolean(r("UNIQUE")), .PrimaryKey = Convert.ToBoolean(r("PRIMARY_KEY"))}
                    Items.Add(ix)
                End If
                ix.Columns.Items.Add(New Column() With {.Name = Convert.ToString(r("COLUMN_NAME"))})
            Next
        End Sub

        Friend Sub Create(ix As Index)
            ' Each column's SortOrder and the index's IndexNulls and Clustered are ignored. Every
            ' key column is ascending and no DISALLOW NULL or IGNORE NULL clause is added, whereas
            ' ADOX passes these settings on to the Jet provider.
            Dim cols = String.Join(", ", ix.Columns.Items.Select(Function(c) "[" & c.Name & "]"))
            If ix.PrimaryKey Then
                _table.ParentCatalog.Execute("CREATE UNIQUE INDEX [" & ix.Name & "] ON [" & _table.Name & "] (" & cols & ") WITH PRIMARY")
            Else
                _table.ParentCatalog.Execute("CREATE " & If(ix.Unique, "UNIQUE ", "") & "INDEX [" & ix.Name & "] ON [" & _table.Name & "] (" & cols & ")")
            End If
        End Sub

        ''' <summary>Creates the index on a stored table at once; on a new table when the table is appended.</summary>
        Public Sub Append(Item As Object, Optional Columns As Object = Nothing)
            Dim ix As Index
            If TypeOf Item Is String Then
                ix = New Index() With {.Name = CStr(Item)}
                If Columns IsNot Nothing Then
                    For Each c In If(TypeOf Columns Is Array, CType(Columns, Array).Cast(Of Object).ToArray(), New Object() {Columns})
                        ix.Columns.Append(Convert.ToString(c))
                    Next
                End If
            Else
                ix = CType(Item, Index)
            End If
            If _table.Stored Then
                Create(ix)
                Refresh()
            Else
                Items.Add(ix)
            End If
        End Sub

        Public Sub Delete(Item As Object)
            Dim ix = Me.Item(Item)
            If _table.Stored Then
                _table.ParentCatalog.Execute("DROP INDEX [" & ix.Name & "] ON [" & _table.Name & "]")
                Refresh()
            Else
                Items.Remove(ix)
            End If
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
    End Class

End Namespace
