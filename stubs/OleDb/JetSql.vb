' Part of the stand-in for the Jet/ACE engine behind System.Data.OleDb: translates the Jet SQL
' that the program sends into SQLite's, as far as the program's own statements need:
' [brackets] stay, "strings" become 'strings', #dates# become 'yyyy-MM-dd HH:mm:ss', & becomes || (its
' operands read through ifnull(x, ''), as Jet's & takes Null as ""),
' ? and @name placeholders bind by position (a repeated @name is one parameter), TOP n becomes LIMIT n, DELETE * FROM, SELECT ... INTO,
' CREATE TABLE / ALTER TABLE column types (TEXT(n), MEMO, COUNTER, AUTOINCREMENT, YESNO ...),
' ALTER COLUMN (type or SET DEFAULT), ADD/DROP CONSTRAINT, CREATE/DROP INDEX ... ON (Jet names
' indexes per table), UPDATE a INNER JOIN b ... SET and UPDATE a, b SET (comma join), + on text,
' ORDER BY before UNION, a select-list alias used in the same list, `back-ticks`, True as -1 (also a
' comparison in parentheses used as a number),
' [MS Access;DATABASE=file].[table] and [;DATABASE=file].[table], and Jet's functions (JetFunctions.vb).
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Class JetStatement
        Public Sql As String
        Public FirstParameter As Integer
        Public ParameterCount As Integer
    End Class

    Friend NotInheritable Class JetSql

        Private Enum K
            Ws
            Word
            Str
            Brk
            Num
            Param
            Op
        End Enum

        Private Class Tok
            Public Kind As K
            Public Text As String
            Public Sub New(kind As K, text As String)
                Me.Kind = kind
                Me.Text = text
            End Sub
            Public Function Upper() As String
                Return If(Kind = K.Word, Text.ToUpperInvariant(), "")
            End Function
            Public Function Name() As String
                If Kind = K.Brk Then Return Text.Substring(1, Text.Length - 2)
                Return Text
            End Function
            Public Overrides Function ToString() As String
                Return Text
            End Function
        End Class

        Friend Shared Function Quote(name As String) As String
            Return "[" & name.Replace("]", "") & "]"
        End Function

        Friend Shared Function DateText(d As DateTime) As String
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        ' ---------------- tokenizer ----------------

        Private Shared Function Tokenize(sql As String) As List(Of Tok)
            Dim list As New List(Of Tok)
            Dim i As Integer = 0
            Dim n As Integer = sql.Length
            While i < n
                Dim c As Char = sql(i)
                If Char.IsWhiteSpace(c) Then
                    Dim j = i
                    While j < n AndAlso Char.IsWhiteSpace(sql(j))
                        j += 1
                    End While
                    list.Add(New Tok(K.Ws, " "))
                    i = j
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim sb As New StringBuilder()
                    Dim j = i + 1
                    While j < n
                        If sql(j) = c Then
                            If j + 1 < n AndAlso sql(j + 1) = c Then
                                sb.Append(c) : j += 2 : Continue While
                            End If
                            Exit While
                        End If
                        sb.Append(sql(j))
                        j += 1
                    End While
                    list.Add(New Tok(K.Str, "'" & sb.ToString().Replace("'", "''") & "'"))
                    i = j + 1
                ElseIf c = "`"c Then
                    ' Jet also quotes names with back-ticks.
                    Dim j = sql.IndexOf("`"c, i + 1)
                    If j < 0 Then j = n - 1
                    list.Add(New Tok(K.Brk, "[" & sql.Substring(i + 1, j - i - 1) & "]"))
                    i = j + 1
                ElseIf c = "["c Then
                    Dim j = sql.IndexOf("]"c, i)
                    If j < 0 Then j = n - 1
                    list.Add(New Tok(K.Brk, sql.Substring(i, j - i + 1)))
                    i = j + 1
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                    Dim j = sql.IndexOf("#"c, i + 1)
                    Dim d As DateTime
                    Dim inner = sql.Substring(i + 1, j - i - 1)
                    If DateTime.TryParse(inner, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                        list.Add(New Tok(K.Str, "'" & DateText(d) & "'"))
                        i = j + 1
                    Else
                        list.Add(New Tok(K.Op, "#"))
                        i += 1
                    End If
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                    Dim j = i
                    While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                        j += 1
                    End While
                    If j < n AndAlso (sql(j) = "e"c OrElse sql(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(sql(j + 1)) OrElse sql(j + 1) = "-"c OrElse sql(j + 1) = "+"c) Then
                        j += 2
                        While j < n AndAlso Char.IsDigit(sql(j))
                            j += 1
                        End While
                    End If
                    ' A name that starts with digits (Jet allows [1stLine] only in brackets, but table names like 2020data appear bare)
                    If j < n AndAlso (Char.IsLetter(sql(j)) OrElse sql(j) = "_"c) Then
                        While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                            j += 1
                        End While
                        list.Add(New Tok(K.Word, sql.Substring(i, j - i)))
                    Else
                        list.Add(New Tok(K.Num, sql.Substring(i, j - i)))
                    End If
                    i = j
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j = i
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "$"c OrElse (sql(j) = "#"c AndAlso j + 1 < n AndAlso Char.IsLetter(sql(j + 1))))
                        j += 1
                    End While
                    list.Add(New Tok(K.Word, sql.Substring(i, j - i)))
                    i = j
                ElseIf c = "?"c Then
                    list.Add(New Tok(K.Param, "?"))
                    i += 1
                ElseIf c = "@"c AndAlso i + 1 < n AndAlso (Char.IsLetterOrDigit(sql(i + 1)) OrElse sql(i + 1) = "_"c) Then
                    Dim j = i + 1
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                    list.Add(New Tok(K.Param, sql.Substring(i, j - i)))
                    i = j
                Else
                    Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                    If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "||" OrElse two = "!=" Then
                        list.Add(New Tok(K.Op, two))
                        i += 2
                    Else
                        list.Add(New Tok(K.Op, c.ToString()))
                        i += 1
                    End If
                End If
            End While
            Return list
        End Function

        Private Shared Function Join(toks As IEnumerable(Of Tok)) As String
            Dim sb As New StringBuilder()
            For Each t As Tok In toks
                sb.Append(t.Text)
            Next
            Return sb.ToString().Trim()
        End Function

        ''' <summary>Index of the next non-blank token at or after i, or -1.</summary>
        Private Shared Function NextTok(toks As List(Of Tok), i As Integer) As Integer
            While i < toks.Count
                If toks(i).Kind <> K.Ws Then Return i
                i += 1
            End While
            Return -1
        End Function

        Private Shared Function PrevTok(toks As List(Of Tok), i As Integer) As Integer
            While i >= 0
                If toks(i).Kind <> K.Ws Then Return i
                i -= 1
            End While
            Return -1
        End Function

        ''' <summary>Splits the tokens into statements at top-level semicolons, dropping empty ones.</summary>
        Private Shared Function SplitStatements(toks As List(Of Tok)) As List(Of List(Of Tok))
            Dim result As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            For Each t As Tok In toks
                If t.Kind = K.Op AndAlso t.Text = ";" Then
                    result.Add(cur)
                    cur = New List(Of Tok)
                Else
                    cur.Add(t)
                End If
            Next
            result.Add(cur)
            result.RemoveAll(Function(l) l.All(Function(t) t.Kind = K.Ws))
            Return result
        End Function

        ' ---------------- translation ----------------

        Private Shared ReadOnly FunctionMap As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"UCASE", "upper"}, {"UCASE$", "upper"}, {"LCASE", "lower"}, {"LCASE$", "lower"}, {"LEN", "length"},
            {"MID", "substr"}, {"MID$", "substr"}, {"TRIM$", "trim"}, {"LTRIM$", "ltrim"}, {"RTRIM$", "rtrim"},
            {"LEFT", "JETLEFT"}, {"LEFT$", "JETLEFT"}, {"RIGHT", "JETRIGHT"}, {"RIGHT$", "JETRIGHT"},
            {"NZ", "JETNZ"}, {"VAL", "JETVAL"}, {"CSTR", "JETCSTR"}, {"STR", "JETCSTR"}, {"STR$", "JETCSTR"},
            {"CINT", "JETCINT"}, {"CLNG", "JETCINT"}, {"INT", "JETINT"}, {"FIX", "JETINT"},
            {"CDBL", "JETCDBL"}, {"CSNG", "JETCDBL"}, {"CCUR", "JETCDBL"}, {"CDEC", "JETCDBL"},
            {"CBOOL", "JETCBOOL"}, {"CDATE", "JETCDATE"}, {"DATEVALUE", "JETCDATE"},
            {"FORMAT", "JETFORMAT"}, {"FORMAT$", "JETFORMAT"}, {"ISNULL", "JETISNULL"}, {"INSTR", "JETINSTR"},
            {"NOW", "JETNOW"}, {"DATE", "JETDATE"}, {"YEAR", "JETYEAR"}, {"MONTH", "JETMONTH"}, {"DAY", "JETDAY"}, {"DATESERIAL", "JETDATESERIAL"},
            {"SPACE", "JETSPACE"}, {"STRING", "JETSTRING"}, {"ASC", "unicode"}, {"CHR", "char"}, {"CHR$", "char"},
            {"FIRST", "JETFIRST"}, {"LAST", "JETLAST"}, {"ISNUMERIC", "JETISNUMERIC"}, {"STRCOMP", "JETSTRCOMP"},
            {"STDEV", "JETSTDEV"}}

        Friend Shared Function Translate(sql As String, conn As OleDbConnection) As List(Of JetStatement)
            Dim all = Tokenize(sql)
            Dim result As New List(Of JetStatement)
            Dim paramIndex As Integer = 0
            ' A name used again is the same parameter, as Jet reads a repeated name ("?" is always a new one).
            Dim named As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            ' Every statement of the text is translated and run here, where Jet's engine rejects a
            ' command text that holds more than one statement.
            For Each toks As List(Of Tok) In SplitStatements(all)
                Dim first = paramIndex
                ' Placeholders bind by position, as OLE DB binds them.
                Dim count As Integer = 0
                For Each t As Tok In toks
                    If t.Kind = K.Param Then
                        If t.Text <> "?" AndAlso named.ContainsKey(t.Text) Then
                            t.Text = "@p" & named(t.Text).ToString()
                            Continue For
                        End If
                        paramIndex += 1
                        count += 1
                        If t.Text <> "?" Then named(t.Text) = paramIndex
                        t.Text = "@p" & paramIndex.ToString()
                    End If
                Next
                QuoteKeywordNames(toks)
                ExpressionPass(toks, conn)
                For Each st As String In StatementPass(toks, conn)
                    result.Add(New JetStatement With {.Sql = st, .FirstParameter = first, .ParameterCount = count})
                Next
            Next
            If result.Count = 0 Then result.Add(New JetStatement With {.Sql = "SELECT 0 WHERE 0"})
            ' Only the last statement gets the parameters (set-up statements have none of their own).
            For i As Integer = 0 To result.Count - 2
                If Not result(i).Sql.Contains("@p") Then result(i).ParameterCount = 0
            Next
            Return result
        End Function

        ''' <summary>
        ''' Column names that Jet takes bare but SQLite reserves (ADD outside ALTER TABLE, UPDATE
        ''' after the start of the statement, DEFAULT outside CREATE and ALTER) are bracketed.
        ''' </summary>
        Private Shared Sub QuoteKeywordNames(toks As List(Of Tok))
            Dim first = NextTok(toks, 0)
            If first < 0 Then Return
            Dim head = toks(first).Upper()
            For i As Integer = first + 1 To toks.Count - 1
                Dim u = toks(i).Upper()
                If (u = "ADD" AndAlso head <> "ALTER") OrElse u = "UPDATE" OrElse (u = "DEFAULT" AndAlso head <> "CREATE" AndAlso head <> "ALTER") Then
                    toks(i).Kind = K.Brk
                    toks(i).Text = "[" & toks(i).Text & "]"
                End If
            Next
        End Sub

        Private Shared Sub ExpressionPass(toks As List(Of Tok), conn As OleDbConnection)
            InClause(toks)
            Dim first = NextTok(toks, 0)
            Dim head = If(first >= 0, toks(first).Upper(), "")
            NullTolerantConcat(toks)
            For i As Integer = 0 To toks.Count - 1
                Dim t = toks(i)
                ' A + becomes || only next to a text literal. Two text columns joined with + stay
                ' SQLite's numeric addition here, where Jet concatenates them.
                If t.Kind = K.Op AndAlso t.Text = "&" Then
                    t.Text = "||"
                ElseIf t.Kind = K.Op AndAlso t.Text = "+" AndAlso (IsTextLiteral(toks, PrevTok(toks, i - 1)) OrElse IsTextLiteral(toks, NextTok(toks, i + 1))) Then
                    ' Jet's + joins text ('A' + Mid(x, 2)); SQLite's adds numbers.
                    t.Text = "||"
                ElseIf t.Kind = K.Brk AndAlso (t.Text.StartsWith("[MS Access;", StringComparison.OrdinalIgnoreCase) OrElse t.Text.StartsWith("[;")) Then
                    ' [MS Access;DATABASE=path;Pwd=...;].[table] or [;DATABASE=path].[table] names a table of another Access file.
                    Dim props = OleDbConnection.ParseConnectionString(t.Text.Substring(t.Text.IndexOf(";"c) + 1).TrimEnd("]"c))
                    t.Kind = K.Word
                    t.Text = conn.Attach(OleDbConnection.GetProp(props, "database"))
                ElseIf t.Kind = K.Word Then
                    Dim nx = NextTok(toks, i + 1)
                    Dim u = t.Upper()
                    If nx >= 0 AndAlso toks(nx).Text = "(" Then
                        Dim mapped As String = Nothing
                        ' The map sends Fix to JETINT, which floors, so Fix(-2.5) gives -3 here,
                        ' where Jet gives -2. Str goes to JETCSTR, with no leading space for a
                        ' positive number, where VBA's Str(5) gives ' 5'. CCur and CSng become
                        ' plain doubles, with no rounding to four decimals or to single precision.
                        ' DateValue goes to JETCDATE, which keeps the time part that VBA's
                        ' DateValue drops.
                        If FunctionMap.TryGetValue(u, mapped) Then
                            ' DATE( and LEFT( etc. only where the word is a function call, not "LEFT JOIN".
                            t.Text = mapped
                        End If
                    ElseIf (u = "TRUE" OrElse u = "FALSE") AndAlso PrevTok(toks, i - 1) >= 0 AndAlso toks(PrevTok(toks, i - 1)).Text <> "." Then
                        ' Jet's True is -1.
                        t.Text = If(u = "TRUE", "-1", "0")
                    ElseIf u = "MOD" Then
                        ' SQLite's % truncates real operands to integers, while Jet's Mod rounds
                        ' them first: 7.5 Mod 2 is 0 in Jet, but 7.5 % 2 is 1 here.
                        t.Text = "%"
                    ElseIf u = "DISTINCTROW" Then
                        ' Jet's DISTINCTROW drops rows that repeat across all fields of the
                        ' underlying tables. DISTINCT here compares only the selected columns, so
                        ' fewer rows can come back.
                        t.Text = "DISTINCT"
                    ElseIf u = "NOW" OrElse u = "DATE" Then
                        Dim pv = PrevTok(toks, i - 1)
                        ' In CREATE/ALTER TABLE, DATE after a column's name is the column's type.
                        Dim isType = pv >= 0 AndAlso (head = "CREATE" OrElse head = "ALTER") AndAlso (toks(pv).Kind = K.Word OrElse toks(pv).Kind = K.Brk)
                        If Not isType AndAlso (pv < 0 OrElse toks(pv).Text <> ".") Then
                            If nx < 0 OrElse toks(nx).Kind <> K.Word Then t.Text = If(u = "NOW", "JETNOW()", "JETDATE()")
                        End If
                    End If
                End If
            Next
            NumericComparisons(toks)
            ResolveTables(toks, conn)
        End Sub

        ''' <summary>
        ''' Jet's &amp; takes Null as "" (the drop-ship report joins the entry columns so); SQLite's || gives
        ''' Null. Each operand of &amp; (a name, a literal, a function call, a group in parentheses) is read
        ''' through ifnull(x, '').
        ''' </summary>
        Private Shared Sub NullTolerantConcat(toks As List(Of Tok))
            Dim spans As New SortedDictionary(Of Integer, Integer)
            Dim isOp = Function(j As Integer, text As String) j >= 0 AndAlso j < toks.Count AndAlso toks(j).Kind = K.Op AndAlso toks(j).Text = text
            Dim isName = Function(j As Integer) j >= 0 AndAlso j < toks.Count AndAlso (toks(j).Kind = K.Word OrElse toks(j).Kind = K.Brk)
            Dim match = Function(j As Integer, dir As Integer) As Integer
                            Dim depth = 0
                            Do
                                If isOp(j, "(") Then depth += dir
                                If isOp(j, ")") Then depth -= dir
                                If depth = 0 Then Return j
                                j += dir
                            Loop While j >= 0 AndAlso j < toks.Count
                            Return j - dir
                        End Function
            For i As Integer = 0 To toks.Count - 1
                If Not isOp(i, "&") Then Continue For
                Dim e = PrevTok(toks, i - 1), s = e
                If isOp(e, ")") Then
                    s = match(e, -1)
                    If isName(s - 1) Then s -= 1
                ElseIf e >= 0 AndAlso toks(e).Kind <> K.Op Then
                    While isOp(s - 1, ".") AndAlso isName(s - 2)
                        s -= 2
                    End While
                Else
                    s = -1
                End If
                If s >= 0 Then spans(s) = e
                s = NextTok(toks, i + 1) : e = s
                If isOp(s, "(") OrElse (isName(s) AndAlso isOp(s + 1, "(")) Then
                    e = match(If(isOp(s, "("), s, s + 1), 1)
                ElseIf s >= 0 AndAlso toks(s).Kind <> K.Op Then
                    While isOp(e + 1, ".") AndAlso isName(e + 2)
                        e += 2
                    End While
                Else
                    s = -1
                End If
                If s >= 0 Then spans(s) = e
            Next
            For Each span In spans.Reverse()
                toks.InsertRange(span.Value + 1, {New Tok(K.Op, ","), New Tok(K.Str, "''"), New Tok(K.Op, ")")})
                toks.InsertRange(span.Key, {New Tok(K.Word, "ifnull"), New Tok(K.Op, "(")})
            Next
        End Sub

        ''' <summary>
        ''' A comparison in parentheses next to + - * / (the manifest's "- (x>0)*1") is Jet's True, -1:
        ''' it is negated, as SQLite's is 1. A function's arguments and a subquery are left alone.
        ''' </summary>
        Private Shared Sub NumericComparisons(toks As List(Of Tok))
            Dim opens As New Stack(Of Integer), compares As New HashSet(Of Integer), negate As New List(Of Integer)
            Dim arithmetic = Function(j As Integer) j >= 0 AndAlso toks(j).Kind = K.Op AndAlso {"+", "-", "*", "/"}.Contains(toks(j).Text)
            For i As Integer = 0 To toks.Count - 1
                If toks(i).Kind <> K.Op Then Continue For
                If toks(i).Text = "(" Then
                    opens.Push(i)
                ElseIf {"=", "<", ">", "<>", "<=", ">="}.Contains(toks(i).Text) AndAlso opens.Count > 0 Then
                    compares.Add(opens.Peek())
                ElseIf toks(i).Text = ")" AndAlso opens.Count > 0 Then
                    Dim at = opens.Pop(), before = PrevTok(toks, at - 1)
                    If compares.Contains(at) AndAlso toks(NextTok(toks, at + 1)).Upper() <> "SELECT" AndAlso (before < 0 OrElse (toks(before).Kind <> K.Word AndAlso toks(before).Kind <> K.Brk)) AndAlso
                       (arithmetic(before) OrElse arithmetic(NextTok(toks, i + 1))) Then negate.Add(at)
                End If
            Next
            For Each at As Integer In negate.OrderByDescending(Function(x) x)
                toks.InsertRange(at, {New Tok(K.Ws, " "), New Tok(K.Op, "-")})
            Next
        End Sub

        ''' <summary>
        ''' Jet's IN clause for a table of another file, [t] IN 'file' ['Excel 12.0 Xml;'], becomes the
        ''' prefixed name [Excel 12.0 Xml;DATABASE=file].[t] ([;DATABASE=file].[t] for an Access file).
        ''' </summary>
        Private Shared Sub InClause(toks As List(Of Tok))
            For i As Integer = toks.Count - 1 To 0 Step -1
                If toks(i).Upper() <> "IN" Then Continue For
                Dim pathAt = NextTok(toks, i + 1)
                Dim tableAt = PrevTok(toks, i - 1)
                If pathAt < 0 OrElse toks(pathAt).Kind <> K.Str OrElse tableAt < 0 OrElse (toks(tableAt).Kind <> K.Word AndAlso toks(tableAt).Kind <> K.Brk) Then Continue For
                Dim kindAt = NextTok(toks, pathAt + 1)
                Dim unquote = Function(t As Tok) t.Text.Substring(1, t.Text.Length - 2).Replace("''", "'")
                Dim hasKind = kindAt >= 0 AndAlso toks(kindAt).Kind = K.Str
                Dim kind = If(hasKind, unquote(toks(kindAt)).TrimEnd(";"c), "")
                Dim lastAt = If(hasKind, kindAt, pathAt)
                Dim spec = New Tok(K.Brk, "[" & kind & ";DATABASE=" & unquote(toks(pathAt)) & "]")
                Dim table = New Tok(K.Brk, Quote(toks(tableAt).Name()))
                toks.RemoveRange(tableAt, lastAt - tableAt + 1)
                toks.InsertRange(tableAt, {spec, New Tok(K.Op, "."), table})
            Next
        End Sub

        Private Shared Function IsTextLiteral(toks As List(Of Tok), i As Integer) As Boolean
            If i < 0 OrElse toks(i).Kind <> K.Str Then Return False
            Dim d As Double
            Return Not Double.TryParse(toks(i).Name().Trim("'"c), NumberStyles.Float, CultureInfo.InvariantCulture, d)
        End Function

        ''' <summary>
        ''' Table names of a text/dBase/Excel source (the connection's own, or one named with an ISAM
        ''' prefix such as [dBase III;DATABASE=folder].[name]) are read into SQLite and named as there.
        ''' </summary>
        Private Shared Sub ResolveTables(toks As List(Of Tok), conn As OleDbConnection)
            Dim inFrom = False
            For i As Integer = 0 To toks.Count - 1
                Dim t = toks(i)
                Dim u = t.Upper()
                If u = "FROM" Then inFrom = True : Continue For
                If u = "WHERE" OrElse u = "ORDER" OrElse u = "GROUP" OrElse u = "HAVING" OrElse u = "ON" OrElse u = "SET" OrElse u = "VALUES" OrElse u = "SELECT" OrElse u = "UNION" Then inFrom = False
                If t.Kind <> K.Word AndAlso t.Kind <> K.Brk Then Continue For
                Dim pv = PrevTok(toks, i - 1)
                Dim pu = If(pv >= 0, toks(pv).Upper(), "")
                Dim ptext = If(pv >= 0, toks(pv).Text, "")
                Dim nx = NextTok(toks, i + 1)
                ' [ISAM;DATABASE=...].[table]
                If t.Kind = K.Brk AndAlso t.Text.Contains(";") AndAlso nx >= 0 AndAlso toks(nx).Text = "." Then
                    Dim src As ExternalSource = Nothing
                    Dim spec = t.Name()
                    t.Kind = K.Word
                    t.Text = conn.AttachExternal(spec, src)
                    Dim tn = NextTok(toks, nx + 1)
                    If tn >= 0 Then
                        Dim canonical = src.Resolve(conn, toks(tn).Name())
                        toks(tn).Kind = K.Brk
                        toks(tn).Text = Quote(If(canonical, toks(tn).Name()))
                    End If
                    Continue For
                End If
                If conn.Source Is Nothing Then Continue For
                If ptext = "." OrElse (nx >= 0 AndAlso toks(nx).Text = ".") Then Continue For
                Dim tablePosition = pu = "FROM" OrElse pu = "JOIN" OrElse pu = "INTO" OrElse pu = "UPDATE" OrElse pu = "TABLE" OrElse (inFrom AndAlso ptext = ",")
                If Not tablePosition Then Continue For
                Dim found = conn.Source.Resolve(conn, t.Name())
                If found IsNot Nothing Then
                    t.Kind = K.Brk
                    t.Text = Quote(found)
                End If
            Next
        End Sub

        Private Shared Function Words(toks As List(Of Tok)) As List(Of Integer)
            Dim idx As New List(Of Integer)
            For i As Integer = 0 To toks.Count - 1
                If toks(i).Kind <> K.Ws Then idx.Add(i)
            Next
            Return idx
        End Function

        Private Shared Function StatementPass(toks As List(Of Tok), conn As OleDbConnection) As List(Of String)
            Dim w = Words(toks)
            Dim result As New List(Of String)
            If w.Count = 0 Then Return result
            Dim head = toks(w(0)).Upper()
            Dim second = If(w.Count > 1, toks(w(1)).Upper(), "")

            ' TOP n [PERCENT]: removed, and LIMIT n closes the SELECT it belongs to.
            TopToLimit(toks)
            w = Words(toks)

            Select Case head
                Case "DELETE"
                    ' DELETE * FROM t, DELETE t.* FROM t, DELETE FROM t
                    Dim fromAt = w.FindIndex(Function(x) toks(x).Upper() = "FROM")
                    If fromAt > 1 Then
                        For k As Integer = 1 To fromAt - 1
                            toks(w(k)).Text = ""
                        Next
                    End If
                    result.Add(Join(toks))
                Case "SELECT"
                    Dim intoAt = -1
                    Dim depth = 0
                    For k As Integer = 0 To w.Count - 1
                        Dim tx = toks(w(k)).Text
                        If tx = "(" Then depth += 1
                        If tx = ")" Then depth -= 1
                        If depth = 0 AndAlso toks(w(k)).Upper() = "INTO" Then intoAt = k : Exit For
                    Next
                    SelectListAliases(toks)
                    MoveOrderByAfterUnion(toks)
                    If intoAt > 0 AndAlso intoAt + 1 < w.Count Then
                        result.AddRange(SelectInto(toks, w, intoAt, conn))
                    Else
                        result.Add(Join(toks))
                    End If
                Case "CREATE"
                    If second = "TABLE" Then
                        result.Add(CreateTable(toks, w))
                    ElseIf second = "INDEX" OrElse second = "UNIQUE" Then
                        result.Add(CreateIndex(toks, w))
                    Else
                        result.Add(Join(toks))
                    End If
                Case "ALTER"
                    result.AddRange(AlterTable(toks, w, conn))
                Case "DROP"
                    If second = "INDEX" Then
                        ' DROP INDEX name ON table
                        Dim onAt = w.FindIndex(Function(x) toks(x).Upper() = "ON")
                        If onAt > 2 Then
                            Dim table = toks(w(onAt + 1)).Name()
                            Dim name = toks(w(2)).Name()
                            Dim stored = table & "|" & name
                            If Not IndexExists(conn, stored) Then stored &= "|PK"
                            If Not IndexExists(conn, stored) Then stored = name
                            result.Add("DROP INDEX " & Quote(stored))
                        Else
                            result.Add(Join(toks))
                        End If
                    Else
                        result.Add(Join(toks))
                    End If
                Case "UPDATE"
                    If w.Any(Function(x) toks(x).Upper() = "JOIN") Then
                        result.Add(UpdateJoin(toks, w))
                    Else
                        result.Add(CommaUpdate(toks, w))
                    End If
                Case Else
                    result.Add(Join(toks))
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Jet lets a select-list item use an alias that another item of the same list defines
        ''' (SELECT left(pc,3) AS tpc, count(tpc) ...); SQLite does not, so the alias's expression takes
        ''' its place there. (WHERE, GROUP BY and ORDER BY read the alias in SQLite too.) An alias that
        ''' its own expression names is left alone.
        ''' </summary>
        Private Shared Sub SelectListAliases(toks As List(Of Tok))
            For s As Integer = 0 To toks.Count - 1
                If toks(s).Upper() <> "SELECT" Then Continue For
                ' The list's items: from SELECT to the FROM (or INTO) of its level, split at its commas.
                Dim items As New List(Of List(Of Integer)) From {New List(Of Integer)}
                Dim depth = 0
                For i As Integer = s + 1 To toks.Count - 1
                    If toks(i).Kind = K.Op AndAlso toks(i).Text = "(" Then depth += 1
                    If toks(i).Kind = K.Op AndAlso toks(i).Text = ")" Then depth -= 1
                    If depth < 0 OrElse (depth = 0 AndAlso (toks(i).Upper() = "FROM" OrElse toks(i).Upper() = "INTO")) Then Exit For
                    If depth = 0 AndAlso toks(i).Kind = K.Op AndAlso toks(i).Text = "," Then
                        items.Add(New List(Of Integer))
                    ElseIf toks(i).Kind <> K.Ws Then
                        items.Last().Add(i)
                    End If
                Next
                ' alias -> (its item, its expression)
                Dim aliases As New Dictionary(Of String, Tuple(Of Integer, String))(StringComparer.OrdinalIgnoreCase)
                For n As Integer = 0 To items.Count - 1
                    Dim it = items(n)
                    If it.Count < 3 OrElse toks(it(it.Count - 2)).Upper() <> "AS" Then Continue For
                    Dim name = toks(it.Last()).Name()
                    Dim expr = toks.GetRange(it(0), it(it.Count - 2) - it(0))
                    If expr.Any(Function(t) (t.Kind = K.Word OrElse t.Kind = K.Brk) AndAlso t.Name().Equals(name, StringComparison.OrdinalIgnoreCase)) Then Continue For
                    aliases(name) = Tuple.Create(n, "(" & Join(expr) & ")")
                Next
                If aliases.Count = 0 Then Continue For
                For n As Integer = 0 To items.Count - 1
                    Dim it = items(n)
                    Dim last = If(it.Count >= 3 AndAlso toks(it(it.Count - 2)).Upper() = "AS", it.Count - 3, it.Count - 1)
                    For j As Integer = 0 To last
                        Dim t = toks(it(j))
                        Dim found As Tuple(Of Integer, String) = Nothing
                        If (t.Kind <> K.Word AndAlso t.Kind <> K.Brk) OrElse Not aliases.TryGetValue(t.Name(), found) OrElse found.Item1 = n Then Continue For
                        If j > 0 AndAlso toks(it(j - 1)).Text = "." Then Continue For
                        If j < it.Count - 1 AndAlso (toks(it(j + 1)).Text = "." OrElse toks(it(j + 1)).Text = "(") Then Continue For
                        t.Kind = K.Word
                        t.Text = found.Item2
                    Next
                Next
            Next
        End Sub

        ''' <summary>
        ''' SELECT ... ORDER BY a UNION SELECT ...: SQLite takes ORDER BY only at the end of the
        ''' compound, by result names, so the clause moves there without its table prefixes.
        ''' </summary>
        Private Shared Sub MoveOrderByAfterUnion(toks As List(Of Tok))
            Dim depth = 0
            Dim orderAt = -1, orderEnd = -1, lastUnion = -1
            For i As Integer = 0 To toks.Count - 1
                Dim tx = toks(i).Text
                If tx = "(" Then depth += 1
                If tx = ")" Then depth -= 1
                If depth <> 0 Then Continue For
                Dim u = toks(i).Upper()
                If u = "ORDER" AndAlso orderAt < 0 Then orderAt = i
                If u = "UNION" Then
                    lastUnion = i
                    If orderAt >= 0 AndAlso orderEnd < 0 Then orderEnd = i
                End If
            Next
            If orderAt < 0 OrElse orderEnd < 0 OrElse orderAt > lastUnion Then Return
            Dim clause = toks.GetRange(orderAt, orderEnd - orderAt)
            toks.RemoveRange(orderAt, orderEnd - orderAt)
            For j As Integer = clause.Count - 2 To 0 Step -1
                If (clause(j).Kind = K.Word OrElse clause(j).Kind = K.Brk) AndAlso clause(j + 1).Text = "." Then
                    clause(j).Text = "" : clause(j + 1).Text = ""
                End If
            Next
            toks.Add(New Tok(K.Ws, " "))
            toks.AddRange(clause)
        End Sub

        Private Shared Function IndexExists(conn As OleDbConnection, name As String) As Boolean
            Using cmd As New SqliteCommand("SELECT count(*) FROM sqlite_master WHERE type='index' AND name=@n COLLATE NOCASE", conn.Inner)
                cmd.Parameters.Add(New SqliteParameter("@n", name))
                Return Convert.ToInt64(cmd.ExecuteScalar()) > 0
            End Using
        End Function

        Private Shared Sub TopToLimit(toks As List(Of Tok))
            For i As Integer = 0 To toks.Count - 1
                If toks(i).Upper() <> "TOP" Then Continue For
                Dim pv = PrevTok(toks, i - 1)
                If pv < 0 Then Continue For
                Dim pu = toks(pv).Upper()
                If pu <> "SELECT" AndAlso pu <> "DISTINCT" AndAlso pu <> "DISTINCTROW" AndAlso pu <> "ALL" Then Continue For
                Dim nx = NextTok(toks, i + 1)
                If nx < 0 OrElse toks(nx).Kind <> K.Num Then Continue For
                Dim n = toks(nx).Text
                toks(i).Text = ""
                toks(nx).Text = ""
                Dim pc = NextTok(toks, nx + 1)
                ' TOP n PERCENT becomes LIMIT n, which gives n rows rather than n percent of them.
                ' LIMIT also cuts off rows that tie at the boundary of the ORDER BY, which Jet's
                ' TOP returns. Only the first TOP that follows SELECT, DISTINCT, DISTINCTROW or
                ' ALL is turned into a LIMIT.
                If pc >= 0 AndAlso toks(pc).Upper() = "PERCENT" Then toks(pc).Text = ""
                ' The end of the SELECT: the ")" that closes its level, or the end.
                Dim depth = 0
                Dim endAt = toks.Count
                For j As Integer = i To toks.Count - 1
                    If toks(j).Text = "(" Then depth += 1
                    If toks(j).Text = ")" Then
                        If depth = 0 Then endAt = j : Exit For
                        depth -= 1
                    End If
                Next
                toks.Insert(endAt, New Tok(K.Word, " LIMIT " & n & " "))
                Return
            Next
        End Sub

        ''' <summary>UPDATE a INNER JOIN b ON cond SET ... [WHERE w]  becomes  UPDATE a SET ... FROM b WHERE cond [AND (w)].</summary>
        Private Shared Function UpdateJoin(toks As List(Of Tok), w As List(Of Integer)) As String
            Dim joinAt = -1, onAt = -1, setAt = -1, whereAt = -1
            For k As Integer = 0 To w.Count - 1
                Dim u = toks(w(k)).Upper()
                If u = "JOIN" AndAlso joinAt < 0 Then joinAt = k
                If u = "ON" AndAlso onAt < 0 AndAlso joinAt >= 0 Then onAt = k
                If u = "SET" AndAlso setAt < 0 Then setAt = k
                If u = "WHERE" AndAlso whereAt < 0 AndAlso setAt >= 0 Then whereAt = k
            Next
            If joinAt < 0 OrElse onAt < 0 OrElse setAt < onAt Then Return Join(toks)
            Dim target = toks(w(1)).Text
            Dim targetName = toks(w(1)).Name()
            Dim k2 = 2
            If joinAt > 3 AndAlso toks(w(2)).Text = "." Then
                ' UPDATE db.[a] INNER JOIN (a table of another database)
                target &= "." & toks(w(3)).Text
                targetName = toks(w(3)).Name()
                k2 = 4
            End If
            Dim alias1 As String = Nothing
            If joinAt > k2 Then
                ' UPDATE a [alias] INNER JOIN
                While k2 < joinAt AndAlso {"INNER", "LEFT", "RIGHT", "OUTER"}.Contains(toks(w(k2)).Upper()) = False
                    alias1 = toks(w(k2)).Text
                    k2 += 1
                End While
            End If
            Dim other = Join(toks.GetRange(w(joinAt) + 1, w(onAt) - w(joinAt) - 1))
            Dim cond = Join(toks.GetRange(w(onAt) + 1, w(setAt) - w(onAt) - 1))
            Dim setEnd = If(whereAt >= 0, w(whereAt), toks.Count)
            ' SQLite's SET names the target's columns bare.
            Dim setToks = toks.GetRange(w(setAt) + 1, setEnd - w(setAt) - 1)
            For s As Integer = 0 To setToks.Count - 3
                If (setToks(s).Name().Equals(targetName, StringComparison.OrdinalIgnoreCase) OrElse (alias1 IsNot Nothing AndAlso setToks(s).Text.Equals(alias1, StringComparison.OrdinalIgnoreCase))) AndAlso setToks(s + 1).Text = "." Then
                    Dim before = PrevTok(setToks, s - 1)
                    If before < 0 OrElse setToks(before).Text = "," Then
                        setToks(s).Text = "" : setToks(s + 1).Text = ""
                    End If
                End If
            Next
            Dim sb As New StringBuilder("UPDATE " & target & If(alias1 IsNot Nothing, " AS " & alias1, "") & " SET " & Join(setToks) & " FROM " & other & " WHERE (" & cond & ")")
            If whereAt >= 0 Then sb.Append(" AND (" & Join(toks.GetRange(w(whereAt) + 1, toks.Count - w(whereAt) - 1)) & ")")
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Jet's comma join, UPDATE a AS x, b AS y SET x.c = y.d [WHERE w], becomes
        ''' UPDATE a AS x SET c = y.d FROM b AS y [WHERE w]: the table that the SET names is updated.
        ''' </summary>
        Private Shared Function CommaUpdate(toks As List(Of Tok), w As List(Of Integer)) As String
            Dim setAt = w.FindIndex(Function(x) toks(x).Upper() = "SET")
            If setAt < 2 Then Return Join(toks)
            Dim refs As New List(Of List(Of Tok)) From {New List(Of Tok)}
            For i As Integer = w(1) To w(setAt) - 1
                If toks(i).Kind = K.Op AndAlso toks(i).Text = "," Then refs.Add(New List(Of Tok)) Else refs(refs.Count - 1).Add(toks(i))
            Next
            If refs.Count < 2 Then Return Join(toks)
            Dim whereAt = w.FindIndex(setAt, Function(x) toks(x).Upper() = "WHERE")
            Dim setEnd = If(whereAt >= 0, w(whereAt), toks.Count)
            Dim setToks = toks.GetRange(w(setAt) + 1, setEnd - w(setAt) - 1)
            ' Each table's name in the statement: its alias, else the table's own name.
            Dim aliasOf = Function(r As List(Of Tok)) r(Words(r).Last()).Name()
            Dim first = NextTok(setToks, 0)
            Dim target = refs(0)
            If first >= 0 AndAlso first + 1 < setToks.Count AndAlso setToks(first + 1).Text = "." Then
                target = If(refs.FirstOrDefault(Function(r) aliasOf(r).Equals(setToks(first).Name(), StringComparison.OrdinalIgnoreCase)), target)
            End If
            Dim name = aliasOf(target)
            ' SQLite's SET names the target's columns bare.
            For s As Integer = 0 To setToks.Count - 3
                If setToks(s).Name().Equals(name, StringComparison.OrdinalIgnoreCase) AndAlso setToks(s + 1).Text = "." Then
                    Dim before = PrevTok(setToks, s - 1)
                    If before < 0 OrElse setToks(before).Text = "," Then setToks(s).Text = "" : setToks(s + 1).Text = ""
                End If
            Next
            refs.Remove(target)
            Return "UPDATE " & Join(target) & " SET " & Join(setToks) & " FROM " & String.Join(", ", refs.Select(Function(r) Join(r))) &
                If(whereAt >= 0, " " & Join(toks.GetRange(w(whereAt), toks.Count - w(whereAt))), "")
        End Function

        Private Shared Function SelectInto(toks As List(Of Tok), w As List(Of Integer), intoAt As Integer, conn As OleDbConnection) As List(Of String)
            Dim targetTok = toks(w(intoAt + 1))
            Dim target = Quote(targetTok.Name())
            Dim rest = w(intoAt + 1) + 1
            ' A target in another schema: an attached text/dBase/Excel source (schema.[table]).
            Dim nt = NextTok(toks, rest)
            If nt >= 0 AndAlso toks(nt).Text = "." Then
                Dim nn = NextTok(toks, nt + 1)
                target = targetTok.Text & "." & Quote(toks(nn).Name())
                rest = nn + 1
            End If
            Dim selectToks As New List(Of Tok)
            selectToks.AddRange(toks.GetRange(0, w(intoAt)))
            selectToks.AddRange(toks.GetRange(rest, toks.Count - rest))
            Dim selectSql = Join(selectToks)
            ' The new table takes the declared types of the columns it copies.
            Dim cols As New List(Of String)
            Using cmd As New SqliteCommand("SELECT * FROM (" & selectSql & ") LIMIT 0", conn.Inner)
                Dim pi As Integer = 0
                For Each t As Tok In selectToks
                    If t.Kind = K.Param Then cmd.Parameters.Add(New SqliteParameter(t.Text, DBNull.Value))
                Next
                Using rd = cmd.ExecuteReader()
                    Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 0 To rd.FieldCount - 1
                        Dim name = rd.GetName(i)
                        Dim dot = name.LastIndexOf("."c)
                        If dot >= 0 Then name = name.Substring(dot + 1)
                        If Not seen.Add(name) Then name = "Expr" & (1000 + i).ToString()
                        Dim decl As String = ""
                        Try
                            decl = rd.GetDataTypeName(i)
                        Catch
                        End Try
                        If String.IsNullOrEmpty(decl) Then
                            Dim ft = rd.GetFieldType(i)
                            decl = If(ft Is GetType(String), "TEXT(255)", If(ft Is GetType(Double), "DOUBLE", If(ft Is GetType(Long), "LONG", "")))
                        End If
                        Dim u = decl.ToUpperInvariant()
                        If u = "INTEGER" OrElse u.StartsWith("COUNTER") OrElse u.StartsWith("AUTOINCREMENT") Then decl = "LONG"
                        If IsTextDecl(u) Then decl &= " COLLATE NOCASE"
                        cols.Add(Quote(name) & " " & decl)
                    Next
                End Using
            End Using
            Dim list As New List(Of String)
            list.Add("CREATE TABLE " & target & " (" & String.Join(", ", cols) & ")")
            list.Add("INSERT INTO " & target & " " & selectSql)
            Return list
        End Function

        Private Shared Function IsTextDecl(u As String) As Boolean
            Return u.StartsWith("TEXT") OrElse u.StartsWith("VARCHAR") OrElse u.StartsWith("CHAR") OrElse u.StartsWith("MEMO") OrElse u.StartsWith("LONGTEXT") OrElse u.StartsWith("NVARCHAR") OrElse u.StartsWith("NCHAR") OrElse u.StartsWith("STRING") OrElse u.StartsWith("NOTE")
        End Function

        ''' <summary>Splits the tokens between the outer parentheses at top-level commas.</summary>
        Private Shared Function SplitDefs(toks As List(Of Tok), openAt As Integer, ByRef closeAt As Integer) As List(Of List(Of Tok))
            Dim defs As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            Dim depth = 0
            closeAt = toks.Count
            For i As Integer = openAt + 1 To toks.Count - 1
                Dim tx = toks(i).Text
                If toks(i).Kind = K.Op AndAlso tx = "(" Then depth += 1
                If toks(i).Kind = K.Op AndAlso tx = ")" Then
                    If depth = 0 Then closeAt = i : Exit For
                    depth -= 1
                End If
                If depth = 0 AndAlso toks(i).Kind = K.Op AndAlso tx = "," Then
                    defs.Add(cur)
                    cur = New List(Of Tok)
                Else
                    cur.Add(toks(i))
                End If
            Next
            defs.Add(cur)
            Return defs
        End Function

        ''' <summary>One column definition "[name] TYPE(n) [NOT NULL] [DEFAULT x]" in SQLite's words.</summary>
        Private Shared Function ColumnDef(def As List(Of Tok), allowIdentityKey As Boolean, ByRef isCounter As Boolean) As String
            Dim w = Words(def)
            If w.Count = 0 Then Return ""
            Dim name = def(w(0)).Text
            If def(w(0)).Kind = K.Word Then name = Quote(name)
            Dim rest = def.GetRange(w(0) + 1, def.Count - w(0) - 1)
            Dim rw = Words(rest)
            If rw.Count = 0 Then Return name
            Dim typeWord = rest(rw(0)).Upper()
            Dim sb As New StringBuilder(name)
            Dim pos = 0
            isCounter = False
            If typeWord = "COUNTER" OrElse typeWord = "AUTOINCREMENT" OrElse typeWord = "IDENTITY" OrElse
               (rw.Count > 1 AndAlso (rest(rw(1)).Upper() = "IDENTITY" OrElse rest(rw(1)).Upper() = "AUTOINCREMENT")) Then
                ' Jet's COUNTER(seed, increment) starts at seed and steps by increment. Both
                ' numbers are skipped below, so the numbering follows SQLite's own rowid
                ' assignment.
                isCounter = True
                sb.Append(If(allowIdentityKey, " INTEGER PRIMARY KEY AUTOINCREMENT", " INTEGER"))
                ' skip the type words and any (seed, increment)
                Dim j = rw(0) + 1
                While j < rest.Count
                    Dim u = rest(j).Upper()
                    If rest(j).Kind = K.Ws OrElse u = "IDENTITY" OrElse u = "AUTOINCREMENT" OrElse u = "COUNTER" Then
                        j += 1
                    ElseIf rest(j).Text = "(" Then
                        While j < rest.Count AndAlso rest(j).Text <> ")"
                            j += 1
                        End While
                        j += 1
                    Else
                        Exit While
                    End If
                End While
                Dim tail = Join(rest.GetRange(j, rest.Count - j))
                tail = tail.Replace("PRIMARY KEY", "").Replace("primary key", "")
                If tail <> "" Then sb.Append(" " & tail)
                Return sb.ToString()
            End If
            ' The type, with its (size) if any.
            Dim typeText As New StringBuilder(rest(rw(0)).Text.ToUpperInvariant())
            pos = rw(0) + 1
            Dim nx = NextTok(rest, pos)
            If nx >= 0 AndAlso rest(nx).Text = "(" Then
                Dim close = rest.FindIndex(nx, Function(t) t.Text = ")")
                If close < 0 Then close = rest.Count - 1
                typeText.Append(Join(rest.GetRange(nx, close - nx + 1)).Replace(" ", ""))
                pos = close + 1
            End If
            Dim tu = typeText.ToString()
            If tu = "TEXT" OrElse tu = "VARCHAR" OrElse tu = "CHAR" Then typeText.Append("(255)")
            If tu = "LONGTEXT" OrElse tu = "LONGCHAR" OrElse tu = "NOTE" Then typeText.Clear() : typeText.Append("MEMO")
            sb.Append(" " & typeText.ToString())
            Dim tail2 = rest.GetRange(pos, rest.Count - pos)
            ' WITH COMPRESSION / WITH COMP has no meaning here.
            Dim wi = tail2.FindIndex(Function(t) t.Upper() = "WITH")
            If wi >= 0 Then
                Dim ci = NextTok(tail2, wi + 1)
                If ci >= 0 AndAlso tail2(ci).Upper().StartsWith("COMP") Then tail2(wi).Text = "" : tail2(ci).Text = ""
            End If
            ' NOCASE folds only ASCII letters, so 'é' and 'É' compare as unequal here, where Jet's
            ' text comparison ignores case for all letters.
            If IsTextDecl(tu) Then sb.Append(" COLLATE NOCASE")
            Dim tailText = Join(tail2)
            If tailText <> "" Then sb.Append(" " & tailText)
            Return sb.ToString()
        End Function

        Private Shared Function CreateTable(toks As List(Of Tok), w As List(Of Integer)) As String
            Dim openAt = toks.FindIndex(Function(t) t.Kind = K.Op AndAlso t.Text = "(")
            If openAt < 0 Then Return Join(toks)
            Dim closeAt As Integer
            Dim defs = SplitDefs(toks, openAt, closeAt)
            ' A COUNTER column is SQLite's INTEGER PRIMARY KEY when no other column is the key.
            Dim pkCols As New List(Of String)
            Dim counterCols As New List(Of String)
            For Each d As List(Of Tok) In defs
                Dim dw = Words(d)
                If dw.Count = 0 Then Continue For
                Dim u0 = d(dw(0)).Upper()
                Dim text = Join(d).ToUpperInvariant()
                If u0 = "CONSTRAINT" OrElse u0 = "PRIMARY" Then
                    If text.Contains("PRIMARY KEY") Then
                        Dim p = d.FindIndex(Function(t) t.Text = "(")
                        If p >= 0 Then
                            For Each t As Tok In d.Skip(p + 1)
                                If t.Text = ")" Then Exit For
                                If t.Kind = K.Word OrElse t.Kind = K.Brk Then pkCols.Add(t.Name())
                            Next
                        End If
                    End If
                Else
                    Dim isC As Boolean
                    ColumnDef(d, False, isC)
                    If isC Then counterCols.Add(d(dw(0)).Name())
                    If text.Contains("PRIMARY KEY") AndAlso Not isC Then pkCols.Add(d(dw(0)).Name())
                End If
            Next
            Dim counterIsKey = counterCols.Count = 1 AndAlso (pkCols.Count = 0 OrElse (pkCols.Count = 1 AndAlso pkCols(0).Equals(counterCols(0), StringComparison.OrdinalIgnoreCase)))
            Dim parts As New List(Of String)
            For Each d As List(Of Tok) In defs
                Dim dw = Words(d)
                If dw.Count = 0 Then Continue For
                Dim u0 = d(dw(0)).Upper()
                If u0 = "CONSTRAINT" OrElse u0 = "PRIMARY" OrElse u0 = "UNIQUE" OrElse u0 = "FOREIGN" Then
                    If counterIsKey AndAlso Join(d).ToUpperInvariant().Contains("PRIMARY KEY") Then Continue For
                    parts.Add(Join(d))
                Else
                    Dim isC As Boolean
                    parts.Add(ColumnDef(d, counterIsKey, isC))
                End If
            Next
            Dim headText = Join(toks.GetRange(0, openAt))
            Dim tailText = If(closeAt + 1 < toks.Count, Join(toks.GetRange(closeAt + 1, toks.Count - closeAt - 1)), "")
            Return headText & " (" & String.Join(", ", parts) & ")" & If(tailText <> "", " " & tailText, "")
        End Function

        Private Shared Function ColumnList(toks As List(Of Tok), openAt As Integer) As String
            Dim closeAt As Integer
            Dim defs = SplitDefs(toks, openAt, closeAt)
            Return String.Join(", ", defs.Select(Function(d) Join(d)))
        End Function

        ''' <summary>CREATE [UNIQUE] INDEX name ON table (cols) [WITH PRIMARY|DISALLOW NULL|IGNORE NULL]</summary>
        Private Shared Function CreateIndex(toks As List(Of Tok), w As List(Of Integer)) As String
            Dim unique = toks(w(1)).Upper() = "UNIQUE"
            Dim idxAt = If(unique, 2, 1)
            Dim onAt = w.FindIndex(Function(x) toks(x).Upper() = "ON")
            If onAt < 0 Then Return Join(toks)
            Dim name = toks(w(idxAt + 1)).Name()
            Dim table = toks(w(onAt + 1)).Name()
            Dim openAt = toks.FindIndex(w(onAt), Function(t) t.Text = "(")
            If openAt < 0 Then Return Join(toks)
            Dim cols = ColumnList(toks, openAt)
            Dim withAt = w.FindIndex(Function(x) toks(x).Upper() = "WITH")
            Dim primary = False
            ' WITH DISALLOW NULL and WITH IGNORE NULL are dropped; only WITH PRIMARY has an effect
            ' here. It does not make the columns NOT NULL as Jet's primary key does, and SQLite's
            ' unique index lets several Nulls in.
            If withAt > 0 AndAlso withAt + 1 < w.Count AndAlso toks(w(withAt + 1)).Upper() = "PRIMARY" Then primary = True : unique = True
            Return "CREATE " & If(unique, "UNIQUE ", "") & "INDEX " & Quote(table & "|" & name & If(primary, "|PK", "")) & " ON " & Quote(table) & " (" & cols & ")"
        End Function

        Private Shared Function AlterTable(toks As List(Of Tok), w As List(Of Integer), conn As OleDbConnection) As List(Of String)
            Dim list As New List(Of String)
            If w.Count < 4 OrElse toks(w(1)).Upper() <> "TABLE" Then list.Add(Join(toks)) : Return list
            Dim table = toks(w(2)).Name()
            Dim verb = toks(w(3)).Upper()
            Dim obj = If(w.Count > 4, toks(w(4)).Upper(), "")
            If verb = "ADD" AndAlso obj = "CONSTRAINT" Then
                ' ADD CONSTRAINT name PRIMARY KEY (cols) / UNIQUE (cols)
                Dim name = toks(w(5)).Name()
                Dim isPk = toks(w(6)).Upper() = "PRIMARY"
                Dim openAt = toks.FindIndex(w(6), Function(t) t.Text = "(")
                list.Add("CREATE UNIQUE INDEX " & Quote(table & "|" & name & If(isPk, "|PK", "")) & " ON " & Quote(table) & " (" & ColumnList(toks, openAt) & ")")
            ElseIf verb = "ADD" Then
                Dim start = If(obj = "COLUMN", w(4) + 1, w(3) + 1)
                Dim isC As Boolean
                Dim def = ColumnDef(toks.GetRange(start, toks.Count - start), False, isC)
                ' Jet adds a NOT NULL column to a table with rows (they get 0 or ""); SQLite wants a DEFAULT for that.
                Dim du = def.ToUpperInvariant()
                If du.Contains(" NOT NULL") AndAlso Not du.Contains(" DEFAULT ") Then def &= If(du.Contains(" COLLATE NOCASE"), " DEFAULT ''", " DEFAULT 0")
                list.Add("ALTER TABLE " & Quote(table) & " ADD COLUMN " & def)
            ElseIf verb = "DROP" AndAlso obj = "CONSTRAINT" Then
                Dim name = toks(w(5)).Name()
                Dim stored = table & "|" & name
                If Not IndexExists(conn, stored) Then stored &= "|PK"
                list.Add("DROP INDEX " & Quote(stored))
            ElseIf verb = "DROP" Then
                Dim start = If(obj = "COLUMN", 5, 4)
                Dim col = toks(w(start)).Name()
                ' SQLite keeps a column that an index names: those indexes go first.
                For Each ix As OleDbConnection.IndexInfo In conn.TableIndexes(table)
                    If ix.Columns.Contains(col, StringComparer.OrdinalIgnoreCase) Then
                        list.Add("DROP INDEX IF EXISTS " & Quote(If(ix.Primary, table & "|" & ix.Name & "|PK", table & "|" & ix.Name)))
                    End If
                Next
                list.Add("ALTER TABLE " & Quote(table) & " DROP COLUMN " & Quote(col))
            ElseIf verb = "ALTER" Then
                Dim start = If(obj = "COLUMN", w(4) + 1, w(3) + 1)
                Dim isC As Boolean
                Dim colToks = toks.GetRange(start, toks.Count - start)
                Dim cw = Words(colToks)
                Dim def As String
                If cw.Count >= 2 AndAlso (colToks(cw(1)).Upper() = "SET" OrElse colToks(cw(1)).Upper() = "DROP") Then
                    ' ALTER COLUMN c SET DEFAULT x / DROP DEFAULT: the column keeps its type.
                    def = Nothing
                    Dim newDefault = If(colToks(cw(1)).Upper() = "SET" AndAlso cw.Count >= 4, Join(colToks.GetRange(cw(3), colToks.Count - cw(3))), Nothing)
                    AlterColumn(conn, table, colToks(cw(0)).Name(), newDefault)
                Else
                    def = ColumnDef(colToks, False, isC)
                    AlterColumn(conn, table, def)
                End If
                list.Add("SELECT 0 WHERE 0")
            Else
                list.Add(Join(toks))
            End If
            Return list
        End Function

        ''' <summary>
        ''' ALTER TABLE t ALTER COLUMN c type: SQLite has no such statement, so the column's
        ''' definition is replaced in the table's stored CREATE statement (its rows stay as they are).
        ''' </summary>
        Private Shared Sub AlterColumn(conn As OleDbConnection, table As String, newDef As String)
            Dim newName = Tokenize(newDef)(0).Name()
            RewriteColumn(conn, table, newName, Function(old) newDef)
        End Sub

        ''' <summary>ALTER COLUMN c SET DEFAULT x (or DROP DEFAULT, x Nothing): only the column's DEFAULT changes.</summary>
        Private Shared Sub AlterColumn(conn As OleDbConnection, table As String, column As String, newDefault As String)
            RewriteColumn(conn, table, column,
                Function(old)
                    Dim ot = Tokenize(old)
                    Dim at = ot.FindIndex(Function(t) t.Upper() = "DEFAULT")
                    Dim keep = If(at < 0, ot, ot.GetRange(0, at))
                    Return Join(keep) & If(newDefault IsNot Nothing, " DEFAULT " & newDefault, "")
                End Function)
        End Sub

        Private Shared Sub RewriteColumn(conn As OleDbConnection, table As String, newName As String, makeDef As Func(Of String, String))
            Dim createSql As String
            Using cmd As New SqliteCommand("SELECT sql FROM sqlite_master WHERE type='table' AND name=@n COLLATE NOCASE", conn.Inner)
                cmd.Parameters.Add(New SqliteParameter("@n", table))
                createSql = Convert.ToString(cmd.ExecuteScalar())
            End Using
            If createSql = "" Then Throw New OleDbException("The table '" & table & "' does not exist.", Nothing)
            Dim toks = Tokenize(createSql)
            Dim openAt = toks.FindIndex(Function(t) t.Kind = K.Op AndAlso t.Text = "(")
            Dim closeAt As Integer
            Dim defs = SplitDefs(toks, openAt, closeAt)
            Dim parts As New List(Of String)
            Dim found = False
            For Each d As List(Of Tok) In defs
                Dim dw = Words(d)
                If dw.Count > 0 AndAlso d(dw(0)).Name().Equals(newName, StringComparison.OrdinalIgnoreCase) Then
                    Dim wasKey = Join(d).ToUpperInvariant().Contains("PRIMARY KEY")
                    parts.Add(If(wasKey, Join(d), makeDef(Join(d))))
                    found = True
                Else
                    parts.Add(Join(d))
                End If
            Next
            If Not found Then Throw New OleDbException("The field '" & newName & "' does not exist in table '" & table & "'.", Nothing)
            Dim newSql = Join(toks.GetRange(0, openAt)) & " (" & String.Join(", ", parts) & ")"
            Dim version As Long
            Using cmd As New SqliteCommand("PRAGMA schema_version", conn.Inner)
                version = Convert.ToInt64(cmd.ExecuteScalar())
            End Using
            Using cmd As New SqliteCommand("PRAGMA writable_schema=ON", conn.Inner)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New SqliteCommand("UPDATE sqlite_master SET sql=@s WHERE type='table' AND name=@n COLLATE NOCASE", conn.Inner)
                cmd.Parameters.Add(New SqliteParameter("@s", newSql))
                cmd.Parameters.Add(New SqliteParameter("@n", table))
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New SqliteCommand("PRAGMA schema_version=" & (version + 1).ToString(), conn.Inner)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New SqliteCommand("PRAGMA writable_schema=OFF", conn.Inner)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ' ---------------- types ----------------

        ''' <summary>The .NET type that Jet gives a declared column type; Nothing for an expression.</summary>
        Friend Shared Function NetTypeOfDeclared(decl As String) As Type
            If String.IsNullOrEmpty(decl) Then Return Nothing
            Dim u = decl.ToUpperInvariant().Trim()
            Dim p = u.IndexOfAny(New Char() {"("c, " "c})
            If p > 0 Then u = u.Substring(0, p)
            Select Case u
                Case "TEXT", "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "MEMO", "LONGTEXT", "LONGCHAR", "NOTE", "STRING", "NTEXT", "CLOB"
                    Return GetType(String)
                Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT", "INT4"
                    Return GetType(Integer)
                Case "SHORT", "SMALLINT", "INT2"
                    Return GetType(Short)
                Case "BYTE", "TINYINT"
                    Return GetType(Byte)
                Case "BIGINT"
                    Return GetType(Long)
                Case "SINGLE", "REAL", "FLOAT4"
                    Return GetType(Single)
                Case "DOUBLE", "FLOAT", "NUMBER", "FLOAT8", "NUMERIC_DOUBLE"
                    Return GetType(Double)
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC"
                    Return GetType(Decimal)
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP", "SMALLDATETIME"
                    Return GetType(DateTime)
                Case "YESNO", "BIT", "LOGICAL", "BOOLEAN", "BOOL", "LOGICAL1"
                    Return GetType(Boolean)
                Case "OLEOBJECT", "BINARY", "VARBINARY", "LONGBINARY", "BLOB", "IMAGE", "GENERAL"
                    Return GetType(Byte())
                Case "GUID", "UNIQUEIDENTIFIER"
                    Return GetType(Guid)
            End Select
            Return GetType(String)
        End Function

        Friend Shared Function OleDbTypeOfDeclared(decl As String, ByRef size As Integer) As OleDbType
            size = 0
            Dim u = If(decl, "").ToUpperInvariant()
            Dim p = u.IndexOf("("c)
            If p > 0 Then
                Dim q = u.IndexOfAny(New Char() {","c, ")"c}, p)
                If q > p Then Integer.TryParse(u.Substring(p + 1, q - p - 1), size)
            End If
            Dim t = NetTypeOfDeclared(decl)
            If t Is GetType(String) Then
                If u.StartsWith("MEMO") OrElse u.StartsWith("LONGTEXT") OrElse u.StartsWith("NOTE") Then size = 0 : Return OleDbType.LongVarWChar
                If size = 0 Then size = 255
                Return OleDbType.VarWChar
            End If
            If t Is GetType(Decimal) AndAlso (u.StartsWith("CURRENCY") OrElse u.StartsWith("MONEY")) Then size = 0 : Return OleDbType.Currency
            size = 0
            If t Is Nothing Then Return OleDbType.VarWChar
            Return OleDbTypeOf(t)
        End Function

        Friend Shared Function OleDbTypeOf(t As Type) As OleDbType
            Select Case Type.GetTypeCode(t)
                Case TypeCode.String : Return OleDbType.VarWChar
                Case TypeCode.Int32 : Return OleDbType.Integer
                Case TypeCode.Int16 : Return OleDbType.SmallInt
                Case TypeCode.Byte : Return OleDbType.UnsignedTinyInt
                Case TypeCode.Int64 : Return OleDbType.BigInt
                Case TypeCode.Single : Return OleDbType.Single
                Case TypeCode.Double : Return OleDbType.Double
                Case TypeCode.Decimal : Return OleDbType.Numeric
                Case TypeCode.DateTime : Return OleDbType.Date
                Case TypeCode.Boolean : Return OleDbType.Boolean
            End Select
            If t Is GetType(Byte()) Then Return OleDbType.LongVarBinary
            If t Is GetType(Guid) Then Return OleDbType.Guid
            Return OleDbType.Variant
        End Function

        Friend Shared Function OleDbTypeName(t As Type) As String
            Select Case OleDbTypeOf(t)
                Case OleDbType.VarWChar : Return "DBTYPE_WVARCHAR"
                Case OleDbType.Integer : Return "DBTYPE_I4"
                Case OleDbType.SmallInt : Return "DBTYPE_I2"
                Case OleDbType.UnsignedTinyInt : Return "DBTYPE_UI1"
                Case OleDbType.BigInt : Return "DBTYPE_I8"
                Case OleDbType.Single : Return "DBTYPE_R4"
                Case OleDbType.Double : Return "DBTYPE_R8"
                Case OleDbType.Numeric : Return "DBTYPE_NUMERIC"
                Case OleDbType.Date : Return "DBTYPE_DATE"
                Case OleDbType.Boolean : Return "DBTYPE_BOOL"
                Case OleDbType.LongVarBinary : Return "DBTYPE_BYTES"
                Case OleDbType.Guid : Return "DBTYPE_GUID"
            End Select
            Return "DBTYPE_VARIANT"
        End Function

        ''' <summary>A stored value in the column's .NET type, where it converts; else as stored.</summary>
        Friend Shared Function Coerce(value As Object, t As Type) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse t Is Nothing OrElse t Is GetType(Object) Then Return value
            If value.GetType() Is t Then Return value
            ' A blank text where a number, date or yes/no is declared reads as Null.
            If TypeOf value Is String AndAlso CStr(value).Trim() = "" AndAlso t IsNot GetType(String) AndAlso t IsNot GetType(Byte()) Then Return DBNull.Value
            Try
                If t Is GetType(String) Then
                    If TypeOf value Is Byte() Then Return Encoding.UTF8.GetString(CType(value, Byte()))
                    If TypeOf value Is Double OrElse TypeOf value Is Single Then Return CDbl(value).ToString(CultureInfo.CurrentCulture)
                    Return Convert.ToString(value, CultureInfo.InvariantCulture)
                End If
                If t Is GetType(Guid) Then
                    If TypeOf value Is Byte() AndAlso CType(value, Byte()).Length = 16 Then Return New Guid(CType(value, Byte()))
                    Return New Guid(Convert.ToString(value))
                End If
                If t Is GetType(Byte()) Then
                    If TypeOf value Is String Then Return Encoding.UTF8.GetBytes(CStr(value))
                    Return value
                End If
                If t Is GetType(DateTime) AndAlso TypeOf value Is String Then
                    Return DateTime.Parse(CStr(value), CultureInfo.InvariantCulture)
                End If
                If t Is GetType(Boolean) AndAlso TypeOf value Is String Then
                    Dim s = CStr(value).Trim()
                    Dim d As Double
                    If Double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d <> 0
                    Return Boolean.Parse(s)
                End If
                If TypeOf value Is String AndAlso t IsNot GetType(DateTime) Then
                    Return Convert.ChangeType(Double.Parse(CStr(value), NumberStyles.Any, CultureInfo.InvariantCulture), t, CultureInfo.InvariantCulture)
                End If
                If (t Is GetType(Integer) OrElse t Is GetType(Short) OrElse t Is GetType(Byte)) AndAlso (TypeOf value Is Long) Then
                    Dim l = CLng(value)
                    If t Is GetType(Integer) AndAlso (l > Integer.MaxValue OrElse l < Integer.MinValue) Then Return value
                    If t Is GetType(Short) AndAlso (l > Short.MaxValue OrElse l < Short.MinValue) Then Return value
                    If t Is GetType(Byte) AndAlso (l > 255 OrElse l < 0) Then Return value
                End If
                Return Convert.ChangeType(value, t, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return value
            End Try
        End Function

    End Class

End Namespace
