' Stand-in for the native US presort/verification engine: the work behind USPave and USPaveVerify.
' It reads the command's XML (the job database, the table, the bundle and tray groups, the serial
' start) and works on the job database itself (an SQLite file at the path the program uses, as the
' OleDb stand-in keeps it):
' - the sort puts the addressed pieces into ZIP order and groups them: a 5-digit ZIP with at least the
'   bundle minimum of pieces is a "5D" destination, then a 3-digit ZIP prefix with at least that many
'   of the pieces left is a "3D" destination, the rest is mixed ("MD"); each destination is cut into
'   bundles of at most the bundle maximum and trays of at most the one-foot tray maximum (group 0 and
'   group 1 of the command; no limit when 0). Automation
'   (Automation or simpleAutomation, not Presorted) gets the rate codes 5B/3B/MB, else 5D/3D/MD; the
'   containers are named 5DG/3DG/MAAD as the reports and Mail.dat know them. It writes list order,
'   tray, bundle, rate code and level, piece price and IMb serial back into the pieces and fills the
'   TRAY, BUNDLE and Qual_Report_Body tables (each bundle's piece count also in its rate code's
'   column), one SubSortDetails row for each sort and one courtesy Pallet row a sort (MNDC, level
'   code 11) that its trays stand on. The piece price is the First-Class rate of the level
'   from FirstClass_K in the command's USPostagePath (First-Class only), else 0.
' - the sorts: each drop point of the command (US_DDU, US_DSCF, US_DADC, US_DNDC, the facilities'
'   ZIPs as the wizard joins them with commas) takes, nearest entry first, the pieces of its area
'   that are left (a DDU its 5-digit ZIP, the others their 3-digit area: the labeling lists that
'   tie more areas to an ADC or NDC are not read) into a sort of its own, entered there (EntryLevel
'   DDU/DSCF/DADC/DNDC, EntryZip and its DEntry column the drop point, its pallet's DEntryCode
'   D/S/A/B); the rest is the last sort, entered at the origin (NONE, OrigZip, DEntryCode N). Sorts
'   and their pallets are numbered from 1.
' - the verification checks what the sort wrote: list orders 1..n without gaps, every sorted piece in
'   a tray and a bundle, and each tray's piece count; "V" when it holds, else the first fault.
' Real pallets, other classes' prices, entry discounts and carrier-route sequencing are not computed.
Imports System.Data
Imports System.Net
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.USPaveCLI

    Friend Class USPaveEngine

        Private ReadOnly callback As USPaveStatusCallback

        Friend Sub New(callback As USPaveStatusCallback)
            Me.callback = callback
        End Sub

        Private Sub Progress(position As Single)
            If callback IsNot Nothing Then callback(position)
        End Sub

        Private Class Piece
            Public Id As Long
            Public Zip As String
            Public ListOrder As Integer
            Public Tray As Integer
            Public Bundle As Integer
            Public Level As String
            Public Price As Double
            Public Sort As Integer
        End Class

        Private Class Destination
            Public Level As String
            Public Code As String
            Public Sort As Integer
            Public Pieces As New List(Of Piece)
        End Class

        ''' <summary>Where a sort is entered: its level, ZIP, SubSortDetails column and pallet DEntryCode.</summary>
        Private Class Entry
            Public Level As String
            Public Zip As String
            Public Column As String
            Public Code As String
            Public Pieces As List(Of Piece)
        End Class

        ''' <summary>Sorts the job's pieces; "" when the sort is written, else the reason it is not.</summary>
        Friend Function Execute(command As String) As String
            Dim database As String = XmlValue(command, "database").Replace("\", "/") ' SQLite takes "\" literally; Mono's file calls read it as "/"
            If database = "" OrElse Not IO.File.Exists(database) Then Return "F Job database not found: " & database
            Dim table As String = XmlValue(command, "tablename")
            If table = "" Then table = "addlist"
            Dim groups As List(Of Integer()) = GroupLimits(command)
            Dim bundleMin As Integer = If(groups.Count > 0 AndAlso groups(0)(0) > 0, groups(0)(0), 10)
            Dim bundleMax As Integer = If(groups.Count > 0, groups(0)(1), 0)
            Dim trayMax As Integer = If(groups.Count > 1, groups(1)(1), 0)
            Dim serialStart As Long = 0
            Long.TryParse(XmlValue(command, "serialStart"), serialStart)
            Dim automation As Boolean = (YesValue(command, "Automation") OrElse YesValue(command, "simpleAutomation")) AndAlso Not YesValue(command, "Presorted")
            Dim mailClass As String = XmlValue(command, "mailClass")
            Dim pieceType As String = XmlValue(command, "pieceType")
            Dim containerType As String = XmlValue(command, "USContainerTypeCode")
            If containerType = "" Then containerType = "1"
            Progress(0)

            Using conn As New SqliteConnection("Data Source=" & database & ";Version=3;")
                conn.Open()
                Dim columns As HashSet(Of String) = TableColumns(conn, table)
                If Not columns.Contains("IADDRESSID") OrElse Not columns.Contains("ZIP") Then Return "F The table " & table & " has no iAddressID or ZIP."

                Dim pieces As New List(Of Piece)
                Dim order As String = "ZIP" & If(columns.Contains("ZIP_4"), ", ZIP_4", "") & ", iAddressID"
                Using cmd As New SqliteCommand("SELECT iAddressID, ZIP FROM [" & table & "] ORDER BY " & order, conn)
                    Using r = cmd.ExecuteReader()
                        While r.Read()
                            Dim zip As String = If(r.IsDBNull(1), "", r.GetValue(1).ToString().Trim())
                            If zip.Length >= 5 AndAlso zip.Substring(0, 5).All(Function(c) Char.IsDigit(c)) Then
                                pieces.Add(New Piece With {.Id = Convert.ToInt64(r.GetValue(0)), .Zip = zip.Substring(0, 5)})
                            End If
                        End While
                    End Using
                End Using
                If pieces.Count = 0 Then Return "F No pieces with a ZIP Code to sort."
                Progress(0.2F)
                ' Periodicals: each piece's zone from the origin, read from the zone matrix of the data download (ZMFull.txt
                ' beside US_Postage.mdb: a row a destination area, two characters an origin area), as the program reads it.
                Dim zones As New Dictionary(Of String, String)
                Dim matrix As String = IO.Path.Combine(IO.Path.GetDirectoryName(XmlValue(command, "USPostagePath").Replace("\", "/")), "ZMFull.txt")
                Dim origin As Integer = CInt(Val(Left(XmlValue(command, "OrigZip"), 3)))
                If mailClass = "102" AndAlso origin > 0 AndAlso IO.File.Exists(matrix) Then
                    For Each row As String In IO.File.ReadAllLines(matrix).Skip(1).Where(Function(l) l.Length >= 3 + origin * 2)
                        zones(row.Substring(0, 3)) = row.Substring(1 + origin * 2, 1).Trim()
                    Next
                End If
                Dim zoneOf As Func(Of String, Object) = Function(zip) If(zip.Length >= 3 AndAlso zones.ContainsKey(zip.Substring(0, 3)), CObj(zones(zip.Substring(0, 3))), DBNull.Value)

                ' Sorts: one for each drop point with pieces in its area, nearest entry first, then the origin's.
                Dim entries As New List(Of Entry)
                Dim open As List(Of Piece) = pieces
                For Each kind As String() In {({"DDU", "US_DDU", "DEntryDDU", "D"}), ({"DSCF", "US_DSCF", "DEntrySCF", "S"}), ({"DADC", "US_DADC", "DEntryADC", "A"}), ({"DNDC", "US_DNDC", "DEntryNDC", "B"})}
                    For Each zip As String In XmlValue(command, kind(1)).Split(","c, "|"c).Select(Function(z) z.Trim()).Where(Function(z) z <> "")
                        Dim area As String = zip.Substring(0, Math.Min(zip.Length, If(kind(0) = "DDU", 5, 3)))
                        Dim taken As List(Of Piece) = open.Where(Function(p) p.Zip.StartsWith(area)).ToList()
                        If taken.Count = 0 Then Continue For
                        entries.Add(New Entry With {.Level = kind(0), .Zip = zip, .Column = kind(2), .Code = kind(3), .Pieces = taken})
                        open = open.Except(taken).ToList()
                    Next
                Next
                If open.Count > 0 Then entries.Add(New Entry With {.Level = "NONE", .Zip = XmlValue(command, "OrigZip"), .Code = "N", .Pieces = open})

                ' Destinations of each sort: 5-digit, then 3-digit, then mixed.
                Dim destinations As New List(Of Destination)
                For sortNumber As Integer = 1 To entries.Count
                    Dim left As New List(Of Piece)
                    For Each g In entries(sortNumber - 1).Pieces.GroupBy(Function(p) p.Zip)
                        If g.Count() >= bundleMin Then
                            destinations.Add(New Destination With {.Level = "5D", .Code = g.Key, .Sort = sortNumber, .Pieces = g.ToList()})
                        Else
                            left.AddRange(g)
                        End If
                    Next
                    Dim mixed As New Destination With {.Level = "MD", .Code = "", .Sort = sortNumber}
                    For Each g In left.GroupBy(Function(p) p.Zip.Substring(0, 3))
                        If g.Count() >= bundleMin Then
                            destinations.Add(New Destination With {.Level = "3D", .Code = g.Key, .Sort = sortNumber, .Pieces = g.ToList()})
                        Else
                            mixed.Pieces.AddRange(g)
                        End If
                    Next
                    If mixed.Pieces.Count > 0 Then destinations.Add(mixed)
                Next

                Dim listOrder As Integer = 0, tray As Integer = 0, bundle As Integer = 0
                Dim trayRows As New List(Of Dictionary(Of String, Object))
                Dim bundleRows As New List(Of Dictionary(Of String, Object))
                Dim qualRows As New List(Of Dictionary(Of String, Object))
                Dim prices As New Dictionary(Of String, Double)
                For Each d As Destination In destinations
                    Dim level As String = ContainerLevel(d.Level)
                    Dim rate As String = RateCode(d.Level, automation)
                    If Not prices.ContainsKey(rate) Then prices(rate) = PiecePrice(command, mailClass, pieceType, rate, automation)
                    Dim price As Double = prices(rate)
                    Dim presortKind As String = If(automation, "AUTOMATION", "PRESORT")
                    Dim trayRow As Dictionary(Of String, Object) = Nothing
                    Dim remaining As New Queue(Of Piece)(d.Pieces)
                    While remaining.Count > 0
                        Dim size As Integer = If(bundleMax > 0, Math.Min(bundleMax, remaining.Count), remaining.Count)
                        If trayMax > 0 Then size = Math.Min(size, trayMax)
                        If trayRow Is Nothing OrElse (trayMax > 0 AndAlso CInt(trayRow("PRESORT_PIECES")) + size > trayMax) Then
                            tray += 1
                            trayRow = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                                {"ENTRYSORT", 0}, {"sortNumber", d.Sort}, {"Pallet_ID", d.Sort}, {"TRAY_NUM", tray}, {"ORDER_REPORT", tray},
                                {"TRAY_ORIGIN", "N"}, {"TRAY_SIZE", 1}, {"CONTAINER_TYPE", containerType}, {"TRAY_LEVEL", level},
                                {"TRAY_LEVEL_CODE", LevelCode(d.Level)}, {"TRAY_ZIP", d.Code}, {"PKG_DEST", d.Code}, {"PRESORT_PIECES", 0},
                                {"BUNDLES_PER_TRAY", 0}, {"TRAY_LINE1", Trim(level & " " & d.Code)}, {"Automation_or_Presort", presortKind},
                                {"Rate_Level", rate}, {"Rate_Code", rate}, {"Rate_Code_Entry_Point", rate}, {"Price", price}}
                            trayRows.Add(trayRow)
                        End If
                        bundle += 1
                        Dim first As Integer = listOrder + 1
                        For i As Integer = 1 To size
                            Dim p As Piece = remaining.Dequeue()
                            listOrder += 1
                            p.ListOrder = listOrder
                            p.Tray = tray
                            p.Bundle = bundle
                            p.Level = rate
                            p.Price = price
                            p.Sort = d.Sort
                        Next
                        trayRow("PRESORT_PIECES") = CInt(trayRow("PRESORT_PIECES")) + size
                        trayRow("BUNDLES_PER_TRAY") = CInt(trayRow("BUNDLES_PER_TRAY")) + 1
                        bundleRows.Add(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                            {"ENTRYSORT", 0}, {"bundleSortNumber", d.Sort}, {"containerSortNumber", d.Sort}, {"Pallet_ID", d.Sort},
                            {"ORDER_REPORT", bundle}, {"TRAY_NUM", tray}, {"BundleNum", bundle}, {"zip", d.Code}, {"PKG_DEST", d.Code},
                            {"PRESORT_PIECES", size}, {"Automation_or_Presort", presortKind}, {"BunType", level}, {"Rate_Level", rate},
                            {"Rate_Code", rate}, {"Rate_Code_Entry_Point", rate}, {"Price", price}, {"Zone", zoneOf(d.Pieces(0).Zip)}})
                        qualRows.Add(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                            {"ENTRYSORT", 0}, {"bundleSortNumber", d.Sort}, {"containerSortNumber", d.Sort}, {"PALLET_ID", d.Sort},
                            {"ORDER_REPORT", bundle}, {"BundleNum", bundle}, {"BundlePartNum", bundle}, {"TRAY_NUM", tray}, {"TRAY_SIZE", 1},
                            {"PIECE_COUNT", size}, {"PIECE_FIRST_ID", first}, {"PIECE_LAST_ID", listOrder}, {"TRAY_LEVEL", level},
                            {"Tray_DEST", d.Code}, {"Bundle_Dest", d.Code}, {"Piece_Dest", d.Code}, {"Piece_Zip", d.Code}, {"BunType", level},
                            {rate, size}, {"PRICE_SUM", size * price}, {"Zone", zoneOf(d.Pieces(0).Zip)}})
                    End While
                Next
                Dim subSortRows As New List(Of Dictionary(Of String, Object))
                Dim palletRows As New List(Of Dictionary(Of String, Object))
                For sortNumber As Integer = 1 To entries.Count
                    Dim en As Entry = entries(sortNumber - 1)
                    subSortRows.Add(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                        {"sortNumber", sortNumber}, {"mailClass", mailClass}, {"sortType", SortType(automation, pieceType)}, {"pieceType", pieceType},
                        {"BundleMin", bundleMin}, {"BundleMax", bundleMax}, {"EntryLevel", en.Level}, {"EntryZip", en.Zip}})
                    If en.Column IsNot Nothing Then subSortRows.Last()(en.Column) = en.Zip
                    palletRows.Add(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                        {"ENTRYSORT", 0}, {"sortNumber", sortNumber}, {"Pallet_ID", sortNumber}, {"Pallet_line1", "MNDC"}, {"Pallet_Level", "MNDC"},
                        {"Pallet_Level_Code", 11}, {"Pallet_Dest", en.Zip}, {"PRESORT_PIECES", en.Pieces.Count},
                        {"ORIGIN", "N"}, {"Courtesy", "Y"}, {"DEntryCode", en.Code}})
                Next
                Progress(0.6F)

                Using tx As SqliteTransaction = conn.BeginTransaction()
                    For Each name As String In {"TRAY", "BUNDLE", "Qual_Report_Body", "SubSortDetails", "Pallet"}
                        If TableColumns(conn, name).Count > 0 Then
                            Using del As New SqliteCommand("DELETE FROM [" & name & "]", conn, tx)
                                del.ExecuteNonQuery()
                            End Using
                        End If
                    Next
                    InsertRows(conn, tx, "TRAY", trayRows)
                    InsertRows(conn, tx, "BUNDLE", bundleRows)
                    InsertRows(conn, tx, "Qual_Report_Body", qualRows)
                    InsertRows(conn, tx, "SubSortDetails", subSortRows)
                    InsertRows(conn, tx, "Pallet", palletRows)

                    Dim sets As New List(Of String)
                    Dim setValues As New Dictionary(Of String, Func(Of Piece, Object))(StringComparer.OrdinalIgnoreCase) From {
                        {"ListOrder", Function(p) p.ListOrder}, {"PALLET", Function(p) p.Sort}, {"TRAY_NUM", Function(p) p.Tray},
                        {"BundleNum", Function(p) p.Bundle}, {"QualID", Function(p) p.Bundle}, {"containerSortNumber", Function(p) p.Sort},
                        {"bundleSortNumber", Function(p) p.Sort}, {"BAGBUN", Function(p) p.Tray & "/" & p.Bundle}, {"RATE_CODE", Function(p) p.Level},
                        {"Rate_Code_Entry_Point", Function(p) p.Level}, {"Rate_Level", Function(p) p.Level},
                        {"Price", Function(p) p.Price}, {"Piece_Price", Function(p) p.Price}, {"Zone", Function(p) zoneOf(p.Zip)},
                        {"USPS_IMB_SERIAL", Function(p) (p.ListOrder + serialStart - 1).ToString()}}
                    Dim used = setValues.Where(Function(kv) columns.Contains(kv.Key.ToUpperInvariant())).ToList()
                    Using upd As New SqliteCommand("UPDATE [" & table & "] SET " & String.Join(", ", used.Select(Function(kv, i) "[" & kv.Key & "]=@p" & i)) & " WHERE iAddressID=@id", conn, tx)
                        For Each p As Piece In pieces
                            upd.Parameters.Clear()
                            For i As Integer = 0 To used.Count - 1
                                upd.Parameters.AddWithValue("@p" & i, used(i).Value(p))
                            Next
                            upd.Parameters.AddWithValue("@id", p.Id)
                            upd.ExecuteNonQuery()
                        Next
                    End Using
                    tx.Commit()
                End Using
            End Using
            Progress(1)
            Return ""
        End Function

        ''' <summary>"V" when the sort written into the job database holds together, else the first fault.</summary>
        Friend Function Verify(command As String) As String
            Dim database As String = XmlValue(command, "database").Replace("\", "/") ' SQLite takes "\" literally; Mono's file calls read it as "/"
            If database = "" OrElse Not IO.File.Exists(database) Then Return "Job database not found: " & database
            Dim table As String = XmlValue(command, "tablename")
            If table = "" Then table = "addlist"
            Progress(0)
            Using conn As New SqliteConnection("Data Source=" & database & ";Version=3;")
                conn.Open()
                Dim orders As New List(Of Integer)
                Dim trayCounts As New Dictionary(Of Integer, Integer)
                Using cmd As New SqliteCommand("SELECT ListOrder, TRAY_NUM, BundleNum FROM [" & table & "] WHERE ListOrder IS NOT NULL", conn)
                    Using r = cmd.ExecuteReader()
                        While r.Read()
                            orders.Add(Convert.ToInt32(r.GetValue(0)))
                            If r.IsDBNull(1) OrElse r.IsDBNull(2) Then Return "Piece " & r.GetValue(0).ToString() & " has no tray or bundle."
                            Dim t As Integer = Convert.ToInt32(r.GetValue(1))
                            trayCounts(t) = If(trayCounts.ContainsKey(t), trayCounts(t), 0) + 1
                        End While
                    End Using
                End Using
                If orders.Count = 0 Then Return "No sorted pieces."
                orders.Sort()
                For i As Integer = 0 To orders.Count - 1
                    If orders(i) <> i + 1 Then Return "List order " & (i + 1) & " is missing or repeated."
                Next
                Progress(0.5F)
                If TableColumns(conn, "TRAY").Count > 0 Then
                    Using cmd As New SqliteCommand("SELECT TRAY_NUM, PRESORT_PIECES FROM TRAY", conn)
                        Using r = cmd.ExecuteReader()
                            While r.Read()
                                Dim t As Integer = Convert.ToInt32(r.GetValue(0))
                                Dim n As Integer = If(trayCounts.ContainsKey(t), trayCounts(t), 0)
                                If n <> Convert.ToInt32(r.GetValue(1)) Then Return "Tray " & t & " holds " & n & " pieces, not " & r.GetValue(1).ToString() & "."
                            End While
                        End Using
                    End Using
                End If
            End Using
            Progress(1)
            Return "V"
        End Function

        Private Shared Function LevelCode(level As String) As Integer
            Select Case level
                Case "5D" : Return 1
                Case "3D" : Return 2
                Case Else : Return 4
            End Select
        End Function

        ''' <summary>The container level as the reports and Mail.dat name it: 5DG, 3DG, MAAD (mixed AADC).</summary>
        Private Shared Function ContainerLevel(level As String) As String
            Select Case level
                Case "5D" : Return "5DG"
                Case "3D" : Return "3DG"
                Case Else : Return "MAAD"
            End Select
        End Function

        ''' <summary>The rate code of a level: 5B/3B/MB for automation, 5D/3D/MD for presort.</summary>
        Private Shared Function RateCode(level As String, automation As Boolean) As String
            Return If(automation, level.Substring(0, 1) & "B", level)
        End Function

        ''' <summary>The sort type (011 ussort_modConstants USSORTTYPE_*): 2 automation, 3 machinable letters, 4 nonmachinable.</summary>
        Private Shared Function SortType(automation As Boolean, pieceType As String) As Integer
            If automation Then Return 2
            Return If(pieceType = "LETTER" OrElse pieceType = "CARD", 3, 4)
        End Function

        ''' <summary>
        ''' The First-Class piece price of a rate code from FirstClass_K of the command's USPostagePath
        ''' (as the reports look it up: kind, level, piece type, the lightest weight tier at or above the
        ''' piece weight, valid on the mailing date); 0 for another class or where there is no such rate.
        ''' </summary>
        Private Shared Function PiecePrice(command As String, mailClass As String, pieceType As String, rate As String, automation As Boolean) As Double
            If mailClass <> "100" Then Return 0
            Dim path As String = XmlValue(command, "USPostagePath")
            path = path.Replace("\", "/")
            If path = "" OrElse Not IO.File.Exists(path) Then Return 0
            Dim weight As Double = 0
            Double.TryParse(XmlValue(command, "pieceWeight"), weight)
            Dim mailing As String = XmlValue(command, "mailingdate")
            Using conn As New SqliteConnection("Data Source=" & path & ";Version=3;Read Only=True;")
                conn.Open()
                If TableColumns(conn, "FirstClass_K").Count = 0 Then Return 0
                Using cmd As New SqliteCommand("SELECT Price FROM FirstClass_K WHERE Auto_PreSort=@a AND Sort_Level=@l AND PieceType=@t AND Weight>=@w " &
                                               "AND ValidFrom<=@d AND ValidTo>=@d ORDER BY Weight LIMIT 1", conn)
                    cmd.Parameters.AddWithValue("@a", If(automation, "AUTOMATION", "Nonautomation"))
                    cmd.Parameters.AddWithValue("@l", rate)
                    cmd.Parameters.AddWithValue("@t", pieceType)
                    cmd.Parameters.AddWithValue("@w", weight)
                    cmd.Parameters.AddWithValue("@d", mailing)
                    Dim value As Object = cmd.ExecuteScalar()
                    Return If(value Is Nothing OrElse IsDBNull(value), 0, Convert.ToDouble(value))
                End Using
            End Using
        End Function

        ''' <summary>True when the command's &lt;tag&gt; says YES (or Y).</summary>
        Private Shared Function YesValue(command As String, tag As String) As Boolean
            Return XmlValue(command, tag).StartsWith("Y", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Sub InsertRows(conn As SqliteConnection, tx As SqliteTransaction, table As String, rows As List(Of Dictionary(Of String, Object)))
            Dim columns As HashSet(Of String) = TableColumns(conn, table)
            If columns.Count = 0 OrElse rows.Count = 0 Then Return
            For Each row In rows
                Dim used = row.Where(Function(kv) columns.Contains(kv.Key.ToUpperInvariant())).ToList()
                Using ins As New SqliteCommand("INSERT INTO [" & table & "] (" & String.Join(", ", used.Select(Function(kv) "[" & kv.Key & "]")) &
                                               ") VALUES (" & String.Join(", ", used.Select(Function(kv, i) "@p" & i)) & ")", conn, tx)
                    For i As Integer = 0 To used.Count - 1
                        ins.Parameters.AddWithValue("@p" & i, used(i).Value)
                    Next
                    ins.ExecuteNonQuery()
                End Using
            Next
        End Sub

        ''' <summary>The table's column names in upper case; empty when there is no such table.</summary>
        Private Shared Function TableColumns(conn As SqliteConnection, table As String) As HashSet(Of String)
            Dim result As New HashSet(Of String)
            Using cmd As New SqliteCommand("PRAGMA table_info([" & table & "])", conn)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        result.Add(r.GetValue(1).ToString().ToUpperInvariant())
                    End While
                End Using
            End Using
            Return result
        End Function

        ''' <summary>Min and Max of each &lt;Groups&gt; block, in order (0 bundle, 1 one-foot tray, 2 two-foot tray, 3 pallet).</summary>
        Private Shared Function GroupLimits(command As String) As List(Of Integer())
            Dim result As New List(Of Integer())
            For Each m As Match In Regex.Matches(command, "<Groups>(.*?)</Groups>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                Dim min, max As Integer
                Integer.TryParse(XmlValue(m.Groups(1).Value, "Min"), min)
                Integer.TryParse(XmlValue(m.Groups(1).Value, "Max"), max)
                result.Add({min, max})
            Next
            Return result
        End Function

        ''' <summary>The text of the first &lt;tag&gt; element (XML-escaped in the command).</summary>
        Private Shared Function XmlValue(command As String, tag As String) As String
            Dim m As Match = Regex.Match(If(command, ""), "<" & tag & ">(.*?)</" & tag & ">", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value).Trim(), "")
        End Function

    End Class

End Namespace
