' Part of the stand-in for the Jet/ACE engine behind System.Data.OleDb: Jet's installable ISAMs
' for text, dBase and Excel. A connection whose Extended Properties name one of them (or a table
' written as [dBase III;DATABASE=folder].[name] / [Excel 8.0;DATABASE=file].[sheet]) reads each
' table that a statement names into SQLite, where the statement then runs:
' - Text: the files of the Data Source folder (csv, tab, fixed width), as schema.ini describes them
'   (Format, ColNameHeader, CharacterSet, TextDelimiter, ColN=name type [Width n]); tables are
'   named file#ext as Jet names them. Written tables are saved back as delimited text.
' - dBase (III/IV): the .dbf files of the folder, read and written (types C, N, F, D, L).
' - Excel (.xls, .xlsx, .xlsb): read with the ExcelDataReader package; sheets are "Name$".
'   A written table becomes a sheet of the workbook through the NPOI package (.xls or .xlsx).
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend MustInherit Class ExternalSource

        Friend Schema As String = "main"
        Protected ReadOnly Loaded As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Protected Header As Boolean = True

        ''' <summary>The source that Extended Properties (or an ISAM prefix such as "dBase III") names, or Nothing for Access.</summary>
        Friend Shared Function Create(ext As String, path As String) As ExternalSource
            Dim props = OleDbConnection.ParseConnectionString(";" & If(ext, "").Replace(";", ";") & ";")
            Dim kind = If(ext, "").Split(";"c)(0).Trim().ToLowerInvariant()
            Dim hdr As Boolean = True
            For Each part As String In If(ext, "").Split(";"c)
                Dim kv = part.Split("="c)
                If kv.Length = 2 AndAlso kv(0).Trim().Equals("HDR", StringComparison.OrdinalIgnoreCase) Then hdr = Not kv(1).Trim().Equals("NO", StringComparison.OrdinalIgnoreCase)
            Next
            Dim src As ExternalSource
            If kind = "" OrElse kind.StartsWith("ms access") Then
                Return Nothing
            ElseIf kind.StartsWith("text") Then
                Dim folder = OleDbConnection.WindowsPath(path)
                If File.Exists(folder) Then folder = IO.Path.GetDirectoryName(folder)
                If Not Directory.Exists(folder) Then Throw New OleDbException("'" & path & "' is not a valid path.", Nothing)
                src = New TextSource(folder)
            ElseIf kind.StartsWith("dbase") Then
                Dim folder = OleDbConnection.WindowsPath(path)
                If File.Exists(folder) Then folder = IO.Path.GetDirectoryName(folder)
                If Not Directory.Exists(folder) Then Throw New OleDbException("'" & path & "' is not a valid path.", Nothing)
                src = New DbfSource(folder)
            ElseIf kind.StartsWith("excel") Then
                src = New ExcelSource(path)
            Else
                Throw New OleDbException("Could not find installable ISAM (" & kind & ").", Nothing)
            End If
            src.Header = hdr
            Return src
        End Function

        ''' <summary>The names of the tables (files or sheets) that the source holds now.</summary>
        Friend MustOverride Function ListTables() As List(Of String)

        ''' <summary>One table: typed columns (String, Integer, Double, DateTime, Boolean) and its rows.</summary>
        Protected MustOverride Function ReadTable(name As String) As DataTable

        ''' <summary>Writes a table back to its file.</summary>
        Protected MustOverride Sub WriteTable(name As String, table As DataTable, declared As List(Of String))

        ''' <summary>The table name that a statement's name stands for, or Nothing.</summary>
        Protected Overridable Function Match(name As String) As String
            For Each t As String In ListTables()
                If t.Equals(name, StringComparison.OrdinalIgnoreCase) Then Return t
            Next
            Return Nothing
        End Function

        Private Function Prefix() As String
            Return If(Schema = "main", "", Schema & ".")
        End Function

        Friend Function IsLoaded(table As String) As Boolean
            Return Loaded.Contains(table)
        End Function

        Friend Sub EnsureLoaded(conn As OleDbConnection, table As String)
            Resolve(conn, table)
        End Sub

        ''' <summary>Loads the named table into SQLite on first use and returns its name there.</summary>
        Friend Function Resolve(conn As OleDbConnection, name As String) As String
            If Loaded.Contains(name) Then Return Loaded.First(Function(x) x.Equals(name, StringComparison.OrdinalIgnoreCase))
            Dim canonical = Match(name)
            If canonical Is Nothing Then Return Nothing
            If Loaded.Contains(canonical) Then Return canonical
            Dim dt = ReadTable(canonical)
            Dim cols As New List(Of String)
            For Each c As DataColumn In dt.Columns
                cols.Add(JetSql.Quote(c.ColumnName) & " " & DeclaredType(c))
            Next
            Using tx = conn.Inner.BeginTransaction()
                Using cmd As New SqliteCommand("CREATE TABLE " & Prefix() & JetSql.Quote(canonical) & " (" & String.Join(", ", cols) & ")", conn.Inner, tx)
                    cmd.ExecuteNonQuery()
                End Using
                Dim ins = "INSERT INTO " & Prefix() & JetSql.Quote(canonical) & " VALUES (" & String.Join(", ", dt.Columns.Cast(Of DataColumn).Select(Function(c, i) "@v" & i.ToString())) & ")"
                Using cmd As New SqliteCommand(ins, conn.Inner, tx)
                    For i As Integer = 0 To dt.Columns.Count - 1
                        cmd.Parameters.Add(New SqliteParameter("@v" & i.ToString()))
                    Next
                    For Each r As DataRow In dt.Rows
                        For i As Integer = 0 To dt.Columns.Count - 1
                            Dim v = r(i)
                            If TypeOf v Is DateTime Then v = JetSql.DateText(CDate(v))
                            If TypeOf v Is Boolean Then v = If(CBool(v), -1L, 0L)
                            cmd.Parameters(i).Value = v
                        Next
                        cmd.ExecuteNonQuery()
                    Next
                End Using
                tx.Commit()
            End Using
            Loaded.Add(canonical)
            Return canonical
        End Function

        Private Shared Function DeclaredType(c As DataColumn) As String
            Select Case Type.GetTypeCode(c.DataType)
                Case TypeCode.Int32, TypeCode.Int16, TypeCode.Int64 : Return "LONG"
                Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal : Return "DOUBLE"
                Case TypeCode.DateTime : Return "DATETIME"
                Case TypeCode.Boolean : Return "YESNO"
            End Select
            Dim size = If(c.MaxLength > 0 AndAlso c.MaxLength <= 255, c.MaxLength, 255)
            If c.MaxLength > 255 Then Return "MEMO COLLATE NOCASE"
            Return "TEXT(" & size.ToString() & ") COLLATE NOCASE"
        End Function

        ''' <summary>After a statement that changes data: every table of this source that it names is saved to its file.</summary>
        Friend Sub MarkWritten(conn As OleDbConnection, sql As String)
            Dim names As New List(Of String)
            Using cmd As New SqliteCommand("SELECT name FROM " & Prefix() & "sqlite_master WHERE type='table'", conn.Inner)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        names.Add(rd.GetString(0))
                    End While
                End Using
            End Using
            For Each n As String In names
                If Not IsTarget(sql, n) AndAlso Not IsTarget(sql, n.Replace("#", ".")) AndAlso Not IsTarget(sql, n.TrimEnd("$"c)) Then Continue For
                Dim dt As New DataTable(n)
                Dim declared As New List(Of String)
                Using cmd As New SqliteCommand("PRAGMA " & Prefix() & "table_info(" & JetSql.Quote(n) & ")", conn.Inner)
                    Using rd = cmd.ExecuteReader()
                        While rd.Read()
                            declared.Add(Convert.ToString(rd("type")))
                        End While
                    End Using
                End Using
                Using cmd As New OleDbCommand("SELECT * FROM " & Prefix() & JetSql.Quote(n), conn)
                    Using rd = cmd.ExecuteReader()
                        dt.Load(rd)
                    End Using
                End Using
                WriteTable(n, dt, declared)
                Loaded.Add(n)
            Next
        End Sub

        ''' <summary>Whether the statement writes the table: INSERT INTO / SELECT ... INTO / UPDATE / CREATE / ALTER / DROP TABLE / DELETE FROM it.</summary>
        Private Shared Function IsTarget(sql As String, name As String) As Boolean
            Dim pattern = "\b(INTO|UPDATE|TABLE|FROM)\s+(?:\[[^\]]*\]\s*\.\s*)?[\[`]?" & Text.RegularExpressions.Regex.Escape(name) & "[\]`]?(?=\W|$)"
            For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(sql, pattern, Text.RegularExpressions.RegexOptions.IgnoreCase)
                If Not m.Groups(1).Value.Equals("FROM", StringComparison.OrdinalIgnoreCase) Then Return True
                If sql.TrimStart().StartsWith("DELETE", StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Friend Sub Flush(conn As OleDbConnection)
        End Sub

        ''' <summary>A column's type from its values, as Jet guesses it: whole numbers, numbers, else text.</summary>
        Protected Shared Function GuessType(values As IEnumerable(Of String)) As Type
            Dim allInt = True, allNum = True, any = False
            For Each v As String In values
                If String.IsNullOrEmpty(v) Then Continue For
                any = True
                Dim l As Long
                Dim d As Double
                If allInt AndAlso Not (Long.TryParse(v, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, l) AndAlso l <= Integer.MaxValue AndAlso l >= Integer.MinValue) Then allInt = False
                If allNum AndAlso Not Double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then allNum = False
                If Not allNum Then Exit For
            Next
            If Not any Then Return GetType(String)
            If allInt Then Return GetType(Integer)
            If allNum Then Return GetType(Double)
            Return GetType(String)
        End Function

        Protected Shared Function ParseValue(s As String, t As Type) As Object
            If s Is Nothing Then Return DBNull.Value
            If t Is GetType(String) Then Return If(s = "", CObj(DBNull.Value), s)
            If s.Trim() = "" Then Return DBNull.Value
            Try
                If t Is GetType(Integer) Then Return Integer.Parse(s.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture)
                If t Is GetType(Short) Then Return Short.Parse(s.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture)
                If t Is GetType(Byte) Then Return Byte.Parse(s.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture)
                If t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Decimal) Then Return Double.Parse(s.Trim(), NumberStyles.Any, CultureInfo.InvariantCulture)
                If t Is GetType(DateTime) Then Return DateTime.Parse(s.Trim(), CultureInfo.InvariantCulture)
                If t Is GetType(Boolean) Then
                    Dim u = s.Trim().ToUpperInvariant()
                    Return u = "TRUE" OrElse u = "YES" OrElse u = "T" OrElse u = "Y" OrElse u = "1" OrElse u = "-1"
                End If
            Catch ex As FormatException
                Return DBNull.Value
            Catch ex As OverflowException
                Return DBNull.Value
            End Try
            Return s
        End Function
    End Class

    ' ---------------- text ----------------

    Friend Class TextSource
        Inherits ExternalSource

        Private ReadOnly _folder As String
        Private Shared ReadOnly TextExtensions As String() = {".txt", ".csv", ".tab", ".tsv", ".asc"}

        Friend Sub New(folder As String)
            _folder = folder
        End Sub

        Private Shared Function JetName(fileName As String) As String
            Return fileName.Replace(".", "#")
        End Function

        Friend Overrides Function ListTables() As List(Of String)
            Dim list As New List(Of String)
            For Each f As String In Directory.GetFiles(_folder)
                If TextExtensions.Contains(IO.Path.GetExtension(f).ToLowerInvariant()) Then list.Add(JetName(IO.Path.GetFileName(f)))
            Next
            Return list
        End Function

        Protected Overrides Function Match(name As String) As String
            Dim n = name.Replace("#", ".")
            If File.Exists(IO.Path.Combine(_folder, n)) Then Return JetName(IO.Path.GetFileName(Directory.GetFiles(_folder).First(Function(f) IO.Path.GetFileName(f).Equals(n, StringComparison.OrdinalIgnoreCase))))
            For Each f As String In Directory.GetFiles(_folder)
                If IO.Path.GetFileName(f).Equals(n, StringComparison.OrdinalIgnoreCase) Then Return JetName(IO.Path.GetFileName(f))
            Next
            ' A name without extension: the text file of that base name.
            For Each ext As String In TextExtensions
                For Each f As String In Directory.GetFiles(_folder)
                    If IO.Path.GetFileName(f).Equals(n & ext, StringComparison.OrdinalIgnoreCase) Then Return JetName(IO.Path.GetFileName(f))
                Next
            Next
            Return Nothing
        End Function

        Private Function FileOf(name As String) As String
            Dim n = name.Replace("#", ".")
            For Each f As String In Directory.GetFiles(_folder)
                If IO.Path.GetFileName(f).Equals(n, StringComparison.OrdinalIgnoreCase) Then Return f
            Next
            Return IO.Path.Combine(_folder, n)
        End Function

        Private Class ColSpec
            Public Name As String
            Public Type As Type = GetType(String)
            Public Width As Integer
        End Class

        ''' <summary>The schema.ini section for a file: its keys and its ColN entries.</summary>
        Private Function ReadSchema(fileName As String, ByRef cols As List(Of ColSpec)) As Dictionary(Of String, String)
            Dim keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            cols = New List(Of ColSpec)
            Dim ini = IO.Path.Combine(_folder, "schema.ini")
            If Not File.Exists(ini) Then
                ini = Directory.GetFiles(_folder).FirstOrDefault(Function(f) IO.Path.GetFileName(f).Equals("schema.ini", StringComparison.OrdinalIgnoreCase))
                If ini Is Nothing Then Return keys
            End If
            Dim inSection = False
            Dim colMap As New SortedDictionary(Of Integer, ColSpec)
            For Each raw As String In File.ReadAllLines(ini, Encoding.Default)
                Dim line = raw.Trim()
                If line.StartsWith("[") Then
                    inSection = line.Trim("["c, "]"c).Trim().Equals(fileName, StringComparison.OrdinalIgnoreCase)
                    Continue For
                End If
                If Not inSection OrElse Not line.Contains("=") Then Continue For
                Dim key = line.Substring(0, line.IndexOf("="c)).Trim()
                Dim value = line.Substring(line.IndexOf("="c) + 1).Trim()
                Dim n As Integer
                If key.StartsWith("Col", StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(key.Substring(3), n) Then
                    colMap(n) = ParseColSpec(value)
                Else
                    keys(key) = value
                End If
            Next
            cols.AddRange(colMap.Values)
            Return keys
        End Function

        Private Shared Function ParseColSpec(value As String) As ColSpec
            Dim spec As New ColSpec()
            Dim rest As String
            If value.StartsWith("""") Then
                Dim close = value.IndexOf(""""c, 1)
                spec.Name = value.Substring(1, close - 1)
                rest = value.Substring(close + 1).Trim()
            Else
                Dim parts = value.Split(New Char() {" "c}, 2)
                spec.Name = parts(0)
                rest = If(parts.Length > 1, parts(1).Trim(), "")
            End If
            Dim words = rest.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length > 0 Then
                Select Case words(0).ToUpperInvariant()
                    Case "TEXT", "CHAR", "MEMO", "LONGCHAR" : spec.Type = GetType(String)
                    Case "INTEGER", "SHORT" : spec.Type = GetType(Short)
                    Case "LONG" : spec.Type = GetType(Integer)
                    Case "BYTE" : spec.Type = GetType(Byte)
                    Case "SINGLE", "DOUBLE", "FLOAT", "CURRENCY", "DECIMAL" : spec.Type = GetType(Double)
                    Case "DATE", "DATETIME" : spec.Type = GetType(DateTime)
                    Case "BIT", "BOOLEAN" : spec.Type = GetType(Boolean)
                End Select
            End If
            For i As Integer = 0 To words.Length - 2
                If words(i).Equals("Width", StringComparison.OrdinalIgnoreCase) Then Integer.TryParse(words(i + 1), spec.Width)
            Next
            Return spec
        End Function

        Private Shared Function EncodingOf(charset As String) As Encoding
            Select Case If(charset, "").Trim().ToUpperInvariant()
                Case "OEM", "437"
                    Try
                        Return Encoding.GetEncoding(437)
                    Catch ex As Exception
                        Return Encoding.GetEncoding(1252)
                    End Try
                Case "65001", "UTF-8", "UTF8" : Return New UTF8Encoding(False)
                Case "UNICODE", "1200" : Return Encoding.Unicode
                Case "", "ANSI", "1252" : Return Encoding.GetEncoding(1252)
            End Select
            Dim cp As Integer
            If Integer.TryParse(charset, cp) Then
                Try
                    Return Encoding.GetEncoding(cp)
                Catch ex As Exception
                End Try
            End If
            Return Encoding.GetEncoding(1252)
        End Function

        ''' <summary>Splits one delimited record; a quoted field may hold delimiters, doubled quotes and line breaks.</summary>
        Private Shared Function ReadRecord(reader As TextReader, delimiter As Char, quote As Char?) As List(Of String)
            Dim line = reader.ReadLine()
            If line Is Nothing Then Return Nothing
            Dim fields As New List(Of String)
            Dim sb As New StringBuilder()
            Dim inQuotes = False
            Dim wasQuoted = False
            Dim i = 0
            Do
                While i < line.Length
                    Dim ch = line(i)
                    If inQuotes Then
                        If quote.HasValue AndAlso ch = quote.Value Then
                            If i + 1 < line.Length AndAlso line(i + 1) = quote.Value Then
                                sb.Append(ch) : i += 1
                            Else
                                inQuotes = False
                            End If
                        Else
                            sb.Append(ch)
                        End If
                    ElseIf quote.HasValue AndAlso ch = quote.Value AndAlso sb.ToString().Trim() = "" Then
                        inQuotes = True
                        wasQuoted = True
                        sb.Clear()
                    ElseIf ch = delimiter Then
                        fields.Add(If(wasQuoted, sb.ToString(), sb.ToString().Trim()))
                        sb.Clear()
                        wasQuoted = False
                    Else
                        sb.Append(ch)
                    End If
                    i += 1
                End While
                If inQuotes Then
                    Dim nextLine = reader.ReadLine()
                    If nextLine Is Nothing Then Exit Do
                    sb.Append(vbCrLf)
                    line = nextLine
                    i = 0
                Else
                    Exit Do
                End If
            Loop
            fields.Add(If(wasQuoted, sb.ToString(), sb.ToString().Trim()))
            Return fields
        End Function

        Protected Overrides Function ReadTable(name As String) As DataTable
            Dim path = FileOf(name)
            Dim fileName = IO.Path.GetFileName(path)
            Dim cols As List(Of ColSpec) = Nothing
            Dim keys = ReadSchema(fileName, cols)
            Dim header = Me.Header
            ' Of the schema.ini keys, only Format, ColNameHeader, TextDelimiter, CharacterSet and
            ' the ColN entries are used. DateTimeFormat, DecimalSymbol, MaxScanRows and the rest
            ' are ignored, and dates and numbers are parsed with the invariant culture, while Jet
            ' honours those keys.
            If keys.ContainsKey("ColNameHeader") Then header = keys("ColNameHeader").Trim().Equals("True", StringComparison.OrdinalIgnoreCase)
            Dim format = If(keys.ContainsKey("Format"), keys("Format").Trim(), "CSVDelimited")
            Dim quote As Char? = """"c
            If keys.ContainsKey("TextDelimiter") Then
                Dim td = keys("TextDelimiter").Trim()
                If td.Equals("none", StringComparison.OrdinalIgnoreCase) OrElse td = "" Then quote = Nothing Else quote = td(0)
            End If
            Dim enc = EncodingOf(If(keys.ContainsKey("CharacterSet"), keys("CharacterSet"), "ANSI"))
            Dim records As New List(Of List(Of String))
            Using reader As New StreamReader(path, enc, True)
                If format.Equals("FixedLength", StringComparison.OrdinalIgnoreCase) Then
                    Dim line = reader.ReadLine()
                    While line IsNot Nothing
                        Dim rec As New List(Of String)
                        Dim pos = 0
                        For Each c As ColSpec In cols
                            Dim part = If(pos < line.Length, line.Substring(pos, Math.Min(c.Width, line.Length - pos)), "")
                            rec.Add(part.Trim())
                            pos += c.Width
                        Next
                        If line.Length > 0 Then records.Add(rec)
                        line = reader.ReadLine()
                    End While
                Else
                    Dim delimiter As Char = ","c
                    If format.Equals("TabDelimited", StringComparison.OrdinalIgnoreCase) Then
                        delimiter = ControlChars.Tab
                    ElseIf format.StartsWith("Delimited(", StringComparison.OrdinalIgnoreCase) AndAlso format.Length > 10 Then
                        delimiter = format(10)
                    End If
                    Dim rec = ReadRecord(reader, delimiter, quote)
                    While rec IsNot Nothing
                        If Not (rec.Count = 1 AndAlso rec(0) = "") Then records.Add(rec)
                        rec = ReadRecord(reader, delimiter, quote)
                    End While
                End If
            End Using
            Dim names As New List(Of String)
            If header AndAlso records.Count > 0 AndAlso Not format.Equals("FixedLength", StringComparison.OrdinalIgnoreCase) Then
                names.AddRange(records(0))
                records.RemoveAt(0)
            End If
            Dim width = Math.Max(If(records.Count > 0, records.Max(Function(r) r.Count), 0), Math.Max(names.Count, cols.Count))
            Dim dt As New DataTable(name)
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To width - 1
                Dim colName As String = If(i < cols.Count AndAlso Not String.IsNullOrEmpty(cols(i).Name), cols(i).Name, If(i < names.Count AndAlso names(i).Trim() <> "", names(i).Trim(), "F" & (i + 1).ToString()))
                colName = colName.Replace(".", "#")
                If Not used.Add(colName) Then
                    colName = "F" & (i + 1).ToString()
                    used.Add(colName)
                End If
                Dim idx = i
                ' Without a ColN entry the type is guessed from every row, and only as whole
                ' number, number or text. Jet's text ISAM samples a limited number of rows and
                ' also recognises dates and currency.
                Dim t As Type = If(i < cols.Count, cols(i).Type, GuessType(records.Select(Function(r) If(idx < r.Count, r(idx), ""))))
                Dim dc = dt.Columns.Add(colName, t)
                If t Is GetType(String) Then dc.MaxLength = If(i < cols.Count AndAlso cols(i).Width > 0, cols(i).Width, 255)
            Next
            For Each r As List(Of String) In records
                Dim values(width - 1) As Object
                For i As Integer = 0 To width - 1
                    Dim s = If(i < r.Count, r(i), Nothing)
                    values(i) = ParseValue(s, dt.Columns(i).DataType)
                Next
                dt.Rows.Add(values)
            Next
            Return dt
        End Function

        Protected Overrides Sub WriteTable(name As String, table As DataTable, declared As List(Of String))
            Dim path = FileOf(name)
            ' The file is always rewritten as comma-separated Windows-1252 text with quoted
            ' strings and a header set by the connection's HDR. This ignores the Format,
            ' TextDelimiter, CharacterSet and ColNameHeader that schema.ini gives, while Jet
            ' writes in the format the section describes, so a tab-delimited or fixed-width file
            ' changes shape after a write.
            Using w As New StreamWriter(path, False, Encoding.GetEncoding(1252))
                If Header Then w.WriteLine(String.Join(",", table.Columns.Cast(Of DataColumn).Select(Function(c) """" & c.ColumnName & """")))
                For Each r As DataRow In table.Rows
                    w.WriteLine(String.Join(",", table.Columns.Cast(Of DataColumn).Select(Function(c) CsvField(r(c)))))
                Next
            End Using
        End Sub

        Private Shared Function CsvField(v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            If TypeOf v Is String Then Return """" & CStr(v).Replace("""", """""") & """"
            If TypeOf v Is DateTime Then Return CDate(v).ToString("M/d/yyyy H:mm:ss", CultureInfo.InvariantCulture)
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function
    End Class

    ' ---------------- dBase ----------------

    Friend Class DbfSource
        Inherits ExternalSource

        Private ReadOnly _folder As String

        Friend Sub New(folder As String)
            _folder = folder
        End Sub

        Friend Overrides Function ListTables() As List(Of String)
            Return Directory.GetFiles(_folder).Where(Function(f) IO.Path.GetExtension(f).Equals(".dbf", StringComparison.OrdinalIgnoreCase)).Select(Function(f) IO.Path.GetFileNameWithoutExtension(f)).ToList()
        End Function

        Protected Overrides Function Match(name As String) As String
            Dim n = name
            If n.EndsWith(".dbf", StringComparison.OrdinalIgnoreCase) OrElse n.EndsWith("#dbf", StringComparison.OrdinalIgnoreCase) Then n = n.Substring(0, n.Length - 4)
            Return MyBase.Match(n)
        End Function

        Private Function FileOf(name As String) As String
            Dim f = Directory.GetFiles(_folder).FirstOrDefault(Function(x) IO.Path.GetFileName(x).Equals(name & ".dbf", StringComparison.OrdinalIgnoreCase))
            Return If(f, IO.Path.Combine(_folder, name & ".dbf"))
        End Function

        Protected Overrides Function ReadTable(name As String) As DataTable
            Dim bytes = File.ReadAllBytes(FileOf(name))
            Dim enc = Encoding.GetEncoding(1252)
            Dim count = BitConverter.ToInt32(bytes, 4)
            Dim headerLen = BitConverter.ToInt16(bytes, 8)
            Dim recordLen = BitConverter.ToInt16(bytes, 10)
            Dim fields As New List(Of Tuple(Of String, Char, Integer, Integer))
            Dim p = 32
            While p + 32 <= headerLen AndAlso bytes(p) <> &HD
                Dim fname = enc.GetString(bytes, p, 11).Split(ChrW(0))(0).Trim()
                fields.Add(Tuple.Create(fname, ChrW(bytes(p + 11)), CInt(bytes(p + 16)), CInt(bytes(p + 17))))
                p += 32
            End While
            Dim dt As New DataTable(name)
            For Each f As Tuple(Of String, Char, Integer, Integer) In fields
                Dim t As Type = GetType(String)
                Select Case Char.ToUpperInvariant(f.Item2)
                    Case "N"c, "F"c : t = If(f.Item4 = 0 AndAlso f.Item3 < 10, GetType(Integer), GetType(Double))
                    Case "D"c : t = GetType(DateTime)
                    Case "L"c : t = GetType(Boolean)
                End Select
                Dim dc = dt.Columns.Add(f.Item1, t)
                If t Is GetType(String) Then dc.MaxLength = Math.Min(255, Math.Max(1, f.Item3))
            Next
            For r As Integer = 0 To count - 1
                Dim start = headerLen + r * recordLen
                If start + recordLen > bytes.Length Then Exit For
                If bytes(start) = AscW("*"c) Then Continue For
                Dim pos = start + 1
                Dim values(fields.Count - 1) As Object
                For i As Integer = 0 To fields.Count - 1
                    Dim s = enc.GetString(bytes, pos, fields(i).Item3)
                    pos += fields(i).Item3
                    Select Case Char.ToUpperInvariant(fields(i).Item2)
                        Case "D"c
                            Dim d As DateTime
                            values(i) = If(DateTime.TryParseExact(s.Trim(), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d), CObj(d), DBNull.Value)
                        Case "L"c
                            Dim u = s.Trim().ToUpperInvariant()
                            values(i) = If(u = "" OrElse u = "?", DBNull.Value, CObj(u = "T" OrElse u = "Y"))
                        ' A memo (M) field falls here and yields the text of its block number in
                        ' the record, not the memo text from the .dbt file that Jet's dBase ISAM
                        ' reads.
                        Case Else
                            values(i) = ParseValue(s.TrimEnd(" "c, ChrW(0)), dt.Columns(i).DataType)
                    End Select
                Next
                dt.Rows.Add(values)
            Next
            Return dt
        End Function

        ''' <summary>Writes a dBase III file: C(n) for text, N for numbers, D for dates, L for yes/no.</summary>
        Protected Overrides Sub WriteTable(name As String, table As DataTable, declared As List(Of String))
            Dim enc = Encoding.GetEncoding(1252)
            Dim specs As New List(Of Tuple(Of String, Char, Integer, Integer))
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To table.Columns.Count - 1
                Dim c = table.Columns(i)
                Dim decl = If(i < declared.Count, declared(i), "")
                Dim size As Integer = 0
                JetSql.OleDbTypeOfDeclared(decl, size)
                Dim fname = c.ColumnName.Replace(" ", "_")
                If fname.Length > 10 Then fname = fname.Substring(0, 10)
                Dim k = 1
                While Not used.Add(fname)
                    fname = fname.Substring(0, Math.Min(fname.Length, 8)) & k.ToString("00") : k += 1
                End While
                Select Case Type.GetTypeCode(c.DataType)
                    Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte
                        specs.Add(Tuple.Create(fname, "N"c, 11, 0))
                    Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal
                        specs.Add(Tuple.Create(fname, "N"c, 20, 6))
                    Case TypeCode.DateTime
                        specs.Add(Tuple.Create(fname, "D"c, 8, 0))
                    Case TypeCode.Boolean
                        specs.Add(Tuple.Create(fname, "L"c, 1, 0))
                    Case Else
                        If size <= 0 Then
                            size = 1
                            For Each r As DataRow In table.Rows
                                size = Math.Max(size, Convert.ToString(r(i)).Length)
                            Next
                        End If
                        specs.Add(Tuple.Create(fname, "C"c, Math.Min(254, size), 0))
                End Select
            Next
            Dim recordLen = 1 + specs.Sum(Function(s) s.Item3)
            Dim headerLen = 32 + 32 * specs.Count + 1
            Using fs As New FileStream(FileOf(name), FileMode.Create, FileAccess.Write)
                Using w As New BinaryWriter(fs)
                    Dim now = DateTime.Now
                    w.Write(CByte(3))
                    w.Write(CByte(now.Year - 1900)) : w.Write(CByte(now.Month)) : w.Write(CByte(now.Day))
                    w.Write(table.Rows.Count)
                    w.Write(CShort(headerLen))
                    w.Write(CShort(recordLen))
                    w.Write(New Byte(19) {})
                    For Each s As Tuple(Of String, Char, Integer, Integer) In specs
                        Dim nameBytes(10) As Byte
                        Dim nb = enc.GetBytes(s.Item1.ToUpperInvariant())
                        Array.Copy(nb, nameBytes, Math.Min(10, nb.Length))
                        w.Write(nameBytes)
                        w.Write(CByte(AscW(s.Item2)))
                        w.Write(New Byte(3) {})
                        w.Write(CByte(s.Item3))
                        w.Write(CByte(s.Item4))
                        w.Write(New Byte(13) {})
                    Next
                    w.Write(CByte(&HD))
                    For Each r As DataRow In table.Rows
                        w.Write(CByte(AscW(" "c)))
                        For i As Integer = 0 To specs.Count - 1
                            Dim s = specs(i)
                            Dim v = r(i)
                            Dim text As String
                            If v Is Nothing OrElse TypeOf v Is DBNull Then
                                text = If(s.Item2 = "L"c, "?", "")
                            ElseIf s.Item2 = "D"c Then
                                text = Convert.ToDateTime(v).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                            ElseIf s.Item2 = "L"c Then
                                text = If(Convert.ToBoolean(v), "T", "F")
                            ElseIf s.Item2 = "N"c Then
                                text = If(s.Item4 > 0, Convert.ToDouble(v).ToString("F" & s.Item4.ToString(), CultureInfo.InvariantCulture), Convert.ToInt64(v).ToString(CultureInfo.InvariantCulture))
                                text = text.PadLeft(s.Item3)
                            Else
                                text = Convert.ToString(v)
                            End If
                            If text.Length > s.Item3 Then text = text.Substring(0, s.Item3)
                            w.Write(enc.GetBytes(text.PadRight(s.Item3)))
                        Next
                    Next
                    w.Write(CByte(&H1A))
                End Using
            End Using
        End Sub
    End Class

    ' ---------------- Excel ----------------

    Friend Class ExcelSource
        Inherits ExternalSource

        Private ReadOnly _file As String
        Private _sheets As List(Of String)

        Friend Sub New(file As String)
            ' The code may pass the workbook without its extension (ACE adds it), and in other case.
            file = OleDbConnection.WindowsPath(file)
            If Not IO.File.Exists(file) Then
                For Each ext As String In {".xlsx", ".xls", ".xlsb", ".xlsm"}
                    If IO.File.Exists(OleDbConnection.WindowsPath(file & ext)) Then file = OleDbConnection.WindowsPath(file & ext) : Exit For
                Next
            End If
            _file = file
        End Sub

        Private Function OpenReader() As ExcelDataReader.IExcelDataReader
            Dim fs = New FileStream(_file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Return ExcelDataReader.ExcelReaderFactory.CreateReader(fs)
        End Function

        Friend Overrides Function ListTables() As List(Of String)
            If _sheets Is Nothing Then
                _sheets = New List(Of String)
                ' A missing or empty workbook (the program's empty template) has no sheets yet.
                If Not File.Exists(_file) OrElse New FileInfo(_file).Length = 0 Then Return _sheets
                Using rd = OpenReader()
                    Do
                        ' Only worksheets are listed, as "Name$". Named ranges, which Jet's Excel
                        ' ISAM also offers as tables, are not.
                        _sheets.Add(rd.Name & "$")
                    Loop While rd.NextResult()
                End Using
            End If
            Return _sheets
        End Function

        Protected Overrides Function Match(name As String) As String
            Dim n = name.Trim("'"c)
            Dim d = n.IndexOf("$"c)
            ' Everything from the "$" on is dropped, so "Sheet1$A1:C10" reads the whole sheet,
            ' while Jet reads just that range.
            If d >= 0 Then n = n.Substring(0, d)
            For Each s As String In ListTables()
                If s.TrimEnd("$"c).Equals(n, StringComparison.OrdinalIgnoreCase) Then Return s
            Next
            Return Nothing
        End Function

        Protected Overrides Function ReadTable(name As String) As DataTable
            Dim rows As New List(Of Object())
            Using rd = OpenReader()
                Do
                    If (rd.Name & "$").Equals(name, StringComparison.OrdinalIgnoreCase) Then
                        While rd.Read()
                            Dim vals(rd.FieldCount - 1) As Object
                            For i As Integer = 0 To rd.FieldCount - 1
                                vals(i) = rd.GetValue(i)
                            Next
                            rows.Add(vals)
                        End While
                        Exit Do
                    End If
                Loop While rd.NextResult()
            End Using
            rows.RemoveAll(Function(r) r.All(Function(v) v Is Nothing OrElse Convert.ToString(v) = ""))
            Dim names As New List(Of String)
            If Header AndAlso rows.Count > 0 Then
                names.AddRange(rows(0).Select(Function(v) Convert.ToString(v)))
                rows.RemoveAt(0)
            End If
            Dim width = Math.Max(If(rows.Count > 0, rows.Max(Function(r) r.Length), 0), names.Count)
            Dim dt As New DataTable(name)
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To width - 1
                Dim colName = If(i < names.Count AndAlso names(i).Trim() <> "", names(i).Trim(), "F" & (i + 1).ToString())
                If Not used.Add(colName) Then colName = "F" & (i + 1).ToString() : used.Add(colName)
                Dim idx = i
                Dim vals = rows.Select(Function(r) If(idx < r.Length, r(idx), Nothing)).Where(Function(v) v IsNot Nothing).ToList()
                ' A column becomes Double, DateTime or Boolean only when every non-empty value in
                ' the sheet has that type; otherwise it is text, with numbers written out. Jet
                ' decides from the first rows it samples (TypeGuessRows) by the majority type and
                ' gives Null for cells of the other types unless IMEX=1 is set.
                Dim t As Type = GetType(String)
                If vals.Count > 0 AndAlso vals.All(Function(v) TypeOf v Is Double) Then t = GetType(Double)
                If vals.Count > 0 AndAlso vals.All(Function(v) TypeOf v Is DateTime) Then t = GetType(DateTime)
                If vals.Count > 0 AndAlso vals.All(Function(v) TypeOf v Is Boolean) Then t = GetType(Boolean)
                Dim dc = dt.Columns.Add(colName, t)
                If t Is GetType(String) Then dc.MaxLength = If(vals.Any(Function(v) Convert.ToString(v).Length > 255), 1000, 255)
            Next
            For Each r As Object() In rows
                Dim values(width - 1) As Object
                For i As Integer = 0 To width - 1
                    Dim v = If(i < r.Length, r(i), Nothing)
                    If v Is Nothing Then
                        values(i) = DBNull.Value
                    ElseIf dt.Columns(i).DataType Is GetType(String) Then
                        values(i) = If(TypeOf v Is Double, CDbl(v).ToString(CultureInfo.InvariantCulture), Convert.ToString(v, CultureInfo.InvariantCulture))
                    Else
                        values(i) = v
                    End If
                Next
                dt.Rows.Add(values)
            Next
            Return dt
        End Function

        ''' <summary>Writes the table as a sheet (header row, then the rows) with the NPOI package; other sheets stay.</summary>
        Protected Overrides Sub WriteTable(name As String, table As DataTable, declared As List(Of String))
            Dim wb As NPOI.SS.UserModel.IWorkbook
            Dim xlsx = Not _file.EndsWith(".xls", StringComparison.OrdinalIgnoreCase)
            If File.Exists(_file) AndAlso New FileInfo(_file).Length > 0 Then
                Using fs As New FileStream(_file, FileMode.Open, FileAccess.Read)
                    wb = NPOI.SS.UserModel.WorkbookFactory.Create(fs)
                End Using
            ElseIf xlsx Then
                wb = New NPOI.XSSF.UserModel.XSSFWorkbook()
            Else
                wb = New NPOI.HSSF.UserModel.HSSFWorkbook()
            End If
            Dim sheetName = name.TrimEnd("$"c)
            Dim at = wb.GetSheetIndex(sheetName)
            ' The sheet is dropped and rebuilt from the table, so its formatting, formulas and any
            ' cells outside the table are lost, and a DELETE does remove rows. Jet's Excel ISAM
            ' writes into the existing sheet's cells and refuses to delete rows.
            If at >= 0 Then wb.RemoveSheetAt(at)
            Dim sheet = wb.CreateSheet(sheetName)
            Dim dateStyle = wb.CreateCellStyle()
            dateStyle.DataFormat = wb.CreateDataFormat().GetFormat("m/d/yyyy h:mm")
            Dim head = sheet.CreateRow(0)
            For i As Integer = 0 To table.Columns.Count - 1
                head.CreateCell(i).SetCellValue(table.Columns(i).ColumnName)
            Next
            For r As Integer = 0 To table.Rows.Count - 1
                Dim row = sheet.CreateRow(r + 1)
                For i As Integer = 0 To table.Columns.Count - 1
                    Dim v = table.Rows(r)(i)
                    If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                    Dim cell = row.CreateCell(i)
                    Select Case Type.GetTypeCode(v.GetType())
                        Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                            cell.SetCellValue(Convert.ToDouble(v))
                        Case TypeCode.Boolean
                            cell.SetCellValue(CBool(v))
                        Case TypeCode.DateTime
                            cell.SetCellValue(CDate(v))
                            cell.CellStyle = dateStyle
                        Case Else
                            cell.SetCellValue(Convert.ToString(v))
                    End Select
                Next
            Next
            Using fs As New FileStream(_file, FileMode.Create, FileAccess.Write)
                wb.Write(fs)
            End Using
            _sheets = Nothing
        End Sub
    End Class

End Namespace
