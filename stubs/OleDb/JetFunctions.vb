' Part of the stand-in for the Jet/ACE engine behind System.Data.OleDb: Jet's own SQL functions
' (Left, Right, Nz, Val, CStr, CInt, IsNull, InStr, Format, Now, First, Last ...) as SQLite
' functions of Mono.Data.Sqlite. JetSql.vb renames the calls to these names.
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Each nested SqliteFunction subclass is one Jet function under a JET-prefixed name. Register
    ''' finds these classes by reflection and registers them with SQLite once, guarded by a lock and
    ''' a flag. The scalar functions read their arguments through IsNull, Str and ValOf, so text
    ''' becomes a number by Val's rules and a Null argument mostly gives DBNull. First, Last and
    ''' StDev keep each group's state in contextData between Step and Final.
    ''' </summary>
    Friend NotInheritable Class JetFunctions
        Private Shared _done As Boolean
        Private Shared ReadOnly _lock As New Object

        ''' <summary>Registers the functions once, before the first SQLite connection opens.</summary>
        Friend Shared Sub Register()
            SyncLock _lock
                If _done Then Return
                For Each t As Type In GetType(JetFunctions).GetNestedTypes(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                    If t.IsSubclassOf(GetType(SqliteFunction)) Then SqliteFunction.RegisterFunction(t)
                Next
                _done = True
            End SyncLock
        End Sub

        Private Shared Function IsNull(v As Object) As Boolean
            Return v Is Nothing OrElse TypeOf v Is DBNull
        End Function

        Private Shared Function Str(v As Object) As String
            If IsNull(v) Then Return Nothing
            If TypeOf v Is Double Then Return CDbl(v).ToString(CultureInfo.InvariantCulture)
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Val here does not read the &amp;H or &amp;O prefixes, so "&amp;H10" gives 0, where VBA's
        ''' Val gives 16.
        ''' </summary>
        Friend Shared Function ValOf(v As Object) As Double
            If IsNull(v) Then Return 0
            If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Integer Then Return Convert.ToDouble(v)
            Dim s = Convert.ToString(v).Replace(" ", "").Replace(vbTab, "")
            ' Val reads the longest leading number: "12ab" is 12, "ab" is 0.
            Dim len = 0
            Dim best As Double = 0
            For i As Integer = 1 To s.Length
                Dim d As Double
                Dim part = s.Substring(0, i)
                If part = "-" OrElse part = "+" OrElse part = "." OrElse part = "-." Then Continue For
                If Double.TryParse(part, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint Or NumberStyles.AllowExponent, CultureInfo.InvariantCulture, d) Then
                    best = d : len = i
                ElseIf Not (part.EndsWith("e", StringComparison.OrdinalIgnoreCase) OrElse part.EndsWith("-") OrElse part.EndsWith("+")) Then
                    Exit For
                End If
            Next
            Return best
        End Function

        <SqliteFunction(Name:="JETLEFT", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class JetLeft : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim s = Str(args(0))
                If s Is Nothing Then Return DBNull.Value
                ' A negative length gives an empty string here, where VBA's Left and Right raise
                ' an error.
                Dim n = CInt(ValOf(args(1)))
                Return If(n >= s.Length, s, s.Substring(0, Math.Max(0, n)))
            End Function
        End Class

        <SqliteFunction(Name:="JETRIGHT", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class JetRight : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim s = Str(args(0))
                If s Is Nothing Then Return DBNull.Value
                Dim n = CInt(ValOf(args(1)))
                Return If(n >= s.Length, s, s.Substring(s.Length - Math.Max(0, n)))
            End Function
        End Class

        <SqliteFunction(Name:="JETNZ", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class JetNz : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If Not IsNull(args(0)) Then Return args(0)
                Return If(args.Length > 1, args(1), "")
            End Function
        End Class

        <SqliteFunction(Name:="JETVAL", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetVal : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                Return ValOf(args(0))
            End Function
        End Class

        <SqliteFunction(Name:="JETCSTR", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetCStr : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                Return Str(args(0))
            End Function
        End Class

        <SqliteFunction(Name:="JETCINT", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetCInt : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                ' Text that is not a number gives 0 here, where VBA's CInt raises a type-mismatch
                ' error. The result is a Long with no overflow check, so 40000 comes back, where
                ' CInt overflows past 32767.
                Return CLng(Math.Round(ValOf(args(0)), MidpointRounding.ToEven))
            End Function
        End Class

        <SqliteFunction(Name:="JETINT", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetInt : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                Return CLng(Math.Floor(ValOf(args(0))))
            End Function
        End Class

        <SqliteFunction(Name:="JETCDBL", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetCDbl : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                Return ValOf(args(0))
            End Function
        End Class

        <SqliteFunction(Name:="JETCBOOL", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetCBool : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                ' Text is read through Val, so CBool('True') gives 0 here, where VBA gives True.
                Return If(ValOf(args(0)) <> 0, -1L, 0L)
            End Function
        End Class

        <SqliteFunction(Name:="JETCDATE", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetCDate : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                Return JetSql.DateText(Convert.ToDateTime(args(0), CultureInfo.InvariantCulture))
            End Function
        End Class

        <SqliteFunction(Name:="JETISNULL", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetIsNull : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Return If(IsNull(args(0)), -1L, 0L)
            End Function
        End Class

        <SqliteFunction(Name:="JETISNUMERIC", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetIsNumeric : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim d As Double
                Return If(Not IsNull(args(0)) AndAlso Double.TryParse(Str(args(0)), NumberStyles.Any, CultureInfo.InvariantCulture, d), -1L, 0L)
            End Function
        End Class

        ''' <summary>InStr([start,] string1, string2 [, compare]): 1-based, 0 when absent, text compare.</summary>
        <SqliteFunction(Name:="JETINSTR", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class JetInStr : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim start = 1
                Dim a = 0
                ' A fourth (compare) argument is ignored, and the search always ignores case:
                ' InStr(1, 'ABC', 'b', 0) gives 2 here, where VBA's binary compare gives 0.
                If args.Length >= 3 Then start = CInt(ValOf(args(0))) : a = 1
                If IsNull(args(a)) OrElse IsNull(args(a + 1)) Then Return DBNull.Value
                Dim s = Str(args(a))
                Dim f = Str(args(a + 1))
                If start > s.Length + 1 Then Return 0L
                Return CLng(s.IndexOf(f, start - 1, StringComparison.OrdinalIgnoreCase) + 1)
            End Function
        End Class

        <SqliteFunction(Name:="JETSTRCOMP", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class JetStrComp : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) OrElse IsNull(args(1)) Then Return DBNull.Value
                Dim textCompare = args.Length > 2 AndAlso ValOf(args(2)) = 1
                Return CLng(Math.Sign(String.Compare(Str(args(0)), Str(args(1)), If(textCompare, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal))))
            End Function
        End Class

        <SqliteFunction(Name:="JETFORMAT", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class JetFormat : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                If args.Length < 2 OrElse IsNull(args(1)) Then Return Str(args(0))
                Dim v As Object = args(0)
                Dim d As DateTime
                If TypeOf v Is String AndAlso CStr(v).Length >= 8 AndAlso CStr(v)(4) = "-"c AndAlso DateTime.TryParse(CStr(v), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then v = d
                If TypeOf v Is String Then
                    Dim n As Double
                    If Double.TryParse(CStr(v), NumberStyles.Any, CultureInfo.InvariantCulture, n) Then v = n
                End If
                Dim fmt = Str(args(1))
                If TypeOf v Is DateTime Then fmt = DateFormat(fmt)
                Return Microsoft.VisualBasic.Strings.Format(v, fmt)
            End Function
        End Class

        ''' <summary>A VBA date pattern in .NET's letters: m is the month (minutes after h), n the minutes.</summary>
        Friend Shared Function DateFormat(fmt As String) As String
            Select Case fmt.ToLowerInvariant()
                Case "general date", "long date", "medium date", "short date", "long time", "medium time", "short time" : Return fmt
            End Select
            Dim sb As New Text.StringBuilder()
            Dim afterHour = False
            Dim i = 0
            While i < fmt.Length
                Dim ch = fmt(i)
                If fmt.Substring(i).StartsWith("am/pm", StringComparison.OrdinalIgnoreCase) Then
                    sb.Append("tt") : i += 5 : Continue While
                End If
                Select Case ch
                    Case "m"c, "M"c
                        sb.Append(If(afterHour, "m"c, "M"c))
                    Case "n"c, "N"c
                        sb.Append("m"c)
                    Case "h"c, "H"c
                        sb.Append("H"c) : afterHour = True : i += 1 : Continue While
                    Case "y"c, "Y"c, "d"c, "D"c
                        sb.Append(Char.ToLowerInvariant(ch)) : afterHour = False
                    Case Else
                        sb.Append(ch)
                End Select
                If ch <> ":"c AndAlso ch <> "m"c AndAlso ch <> "M"c Then afterHour = afterHour AndAlso (ch = " "c)
                i += 1
            End While
            Return sb.ToString()
        End Function

        <SqliteFunction(Name:="JETNOW", Arguments:=0, FuncType:=FunctionType.Scalar)>
        Friend Class JetNow : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                ' Now and Date return text in DateText's layout, where Jet returns a Date/Time
                ' value.
                Return JetSql.DateText(DateTime.Now)
            End Function
        End Class

        <SqliteFunction(Name:="JETDATE", Arguments:=0, FuncType:=FunctionType.Scalar)>
        Friend Class JetDate : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Return JetSql.DateText(DateTime.Today)
            End Function
        End Class

        <SqliteFunction(Name:="JETYEAR", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetYear : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                Return CLng(Convert.ToDateTime(args(0), CultureInfo.InvariantCulture).Year)
            End Function
        End Class

        <SqliteFunction(Name:="JETMONTH", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetMonth : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                Return CLng(Convert.ToDateTime(args(0), CultureInfo.InvariantCulture).Month)
            End Function
        End Class

        <SqliteFunction(Name:="JETDAY", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetDay : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If IsNull(args(0)) Then Return DBNull.Value
                Return CLng(Convert.ToDateTime(args(0), CultureInfo.InvariantCulture).Day)
            End Function
        End Class

        <SqliteFunction(Name:="JETDATESERIAL", Arguments:=3, FuncType:=FunctionType.Scalar)>
        Friend Class JetDateSerial : Inherits SqliteFunction
            ''' <summary>
            ''' Years 0 to 99 are taken as they stand, so DateSerial(26, 1, 1) falls in the year 26
            ''' here, where VBA reads 0–29 as 2000–2029 and 30–99 as 1930–1999.
            ''' </summary>
            Public Overrides Function Invoke(args() As Object) As Object
                ' Jet carries a month or day outside its range over: DateSerial(2026, 13, 1) is 2027-01-01.
                Return JetSql.DateText(New DateTime(CInt(ValOf(args(0))), 1, 1).AddMonths(CInt(ValOf(args(1))) - 1).AddDays(CInt(ValOf(args(2))) - 1))
            End Function
        End Class

        <SqliteFunction(Name:="JETSPACE", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class JetSpace : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Return New String(" "c, Math.Max(0, CInt(ValOf(args(0)))))
            End Function
        End Class

        <SqliteFunction(Name:="JETSTRING", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class JetString : Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim c = Str(args(1))
                Dim ch As Char = If(String.IsNullOrEmpty(c), " "c, c(0))
                If TypeOf args(1) Is Long Then ch = ChrW(CInt(args(1)))
                Return New String(ch, Math.Max(0, CInt(ValOf(args(0)))))
            End Function
        End Class

        <SqliteFunction(Name:="JETFIRST", Arguments:=1, FuncType:=FunctionType.Aggregate)>
        Friend Class JetFirst : Inherits SqliteFunction
            Public Overrides Sub [Step](args() As Object, stepNumber As Integer, ByRef contextData As Object)
                If stepNumber = 1 Then contextData = New Object() {args(0)}
            End Sub
            Public Overrides Function Final(contextData As Object) As Object
                If contextData Is Nothing Then Return DBNull.Value
                Return CType(contextData, Object())(0)
            End Function
        End Class

        <SqliteFunction(Name:="JETLAST", Arguments:=1, FuncType:=FunctionType.Aggregate)>
        Friend Class JetLast : Inherits SqliteFunction
            Public Overrides Sub [Step](args() As Object, stepNumber As Integer, ByRef contextData As Object)
                contextData = New Object() {args(0)}
            End Sub
            Public Overrides Function Final(contextData As Object) As Object
                If contextData Is Nothing Then Return DBNull.Value
                Return CType(contextData, Object())(0)
            End Function
        End Class

        <SqliteFunction(Name:="JETSTDEV", Arguments:=1, FuncType:=FunctionType.Aggregate)>
        Friend Class JetStDev : Inherits SqliteFunction
            Public Overrides Sub [Step](args() As Object, stepNumber As Integer, ByRef contextData As Object)
                If IsNull(args(0)) Then Return
                If contextData Is Nothing Then contextData = New List(Of Double)
                CType(contextData, List(Of Double)).Add(ValOf(args(0)))
            End Sub
            Public Overrides Function Final(contextData As Object) As Object
                Dim l = TryCast(contextData, List(Of Double))
                If l Is Nothing OrElse l.Count < 2 Then Return DBNull.Value
                Dim m = l.Average()
                Return Math.Sqrt(l.Sum(Function(x) (x - m) * (x - m)) / (l.Count - 1))
            End Function
        End Class

    End Class

End Namespace
