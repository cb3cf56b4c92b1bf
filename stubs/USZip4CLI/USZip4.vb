' Stand-in for the native US ZIP+4 address-correction and lookup engine "USZip4CLI" (class USZip4).
' The real engine is not available here. This class takes the tagged-text commands that the caller
' (USAZip4) sends through doExecute and answers them from the reference records it is given: the
' plain text file USZIP4.txt in the data folder that OPEN_DATA names (DBPATH), one address range a
' line, 14 fields joined by "~":
'   0 record type (S street, H high-rise, F firm, P PO box, R rural route, G general delivery),
'   1 ZIP, 2-3 ZIP+4 low/high, 4-5 primary number low/high, 6 pre-direction, 7 street name,
'   8 suffix, 9 post-direction, 10 city, 11 state, 12 carrier route, 13 firm name.
Imports System.IO
Imports System.Security
Imports EngineStandIn.EngineCommand

Namespace Global.USZip4CLI

    Public Class USZip4

        Private dataPath As String = ""
        Private loaded As List(Of String())

        Public Function doExecute(command As String) As String
            Dim action As String = TagValue(command, "ACTION").Trim.ToUpperInvariant
            Select Case action
                Case "OPEN_DATA"
                    dataPath = TagValue(command, "DBPATH")
                    loaded = Nothing
                    If Not File.Exists(Path.Combine(dataPath, "USZIP4.txt")) Then Return "US ZIP+4 data not found in " & dataPath
                    Return ""
                Case "CLOSE_DATA"
                    loaded = Nothing
                    Return ""
                Case "GETCITIES"
                    Return Join(Records().Where(Function(r) r(1) = TagValue(command, "ZIP").Trim).Select(Function(r) CityState(r)))
                Case "GETCITIESBYSTATE"
                    Return Join(Records().Where(Function(r) Same(r(11), TagValue(command, "STATE"))).Select(Function(r) CityState(r)))
                Case "GETSTATES"
                    Return Join(Records().Where(Function(r) r(1) = TagValue(command, "ZIP").Trim).Select(Function(r) r(11).ToUpperInvariant()))
                Case "GETSTREETS"
                    Return Join(Records().Where(Function(r) r(1) = TagValue(command, "ZIP").Trim AndAlso "SHF".Contains(r(0))).
                                Select(Function(r) r(6) & "~" & r(7) & "~" & r(8) & "~" & r(9)))
                Case "GETALTSTREETS"
                    Return ""
                Case "GETPOBOXES"
                    Return Rows(command, "P")
                Case "GETRR"
                    Return Rows(command, "R")
                Case "GETGD"
                    Return Rows(command, "G")
                Case "GETSTREETSEXTENDED"
                    Dim found = Records().Where(Function(r) r(1) = TagValue(command, "ZIP").Trim AndAlso r(0) = TagValue(command, "RECORDTYPE").Trim _
                                                    AndAlso Same(r(6), TagValue(command, "STREETPREDIR")) AndAlso Same(r(7), TagValue(command, "STREETNAME")) _
                                                    AndAlso Same(r(8), TagValue(command, "STREETSUFFIX")) AndAlso Same(r(9), TagValue(command, "STREETPOSTDIR")))
                    Return String.Join("|", found.Select(Function(r) GridRow(r)))
                Case "BATCH_CORRECTION"
                    Return Correct(command)
                Case Else
                    Return ""
            End Select
        End Function

        Private Function Records() As List(Of String())
            If loaded IsNot Nothing Then Return loaded
            loaded = New List(Of String())
            Dim file As String = Path.Combine(dataPath, "USZIP4.txt")
            If Not IO.File.Exists(file) Then Return loaded
            For Each line As String In IO.File.ReadAllLines(file)
                If line.Trim = "" OrElse line.TrimStart.StartsWith("#") Then Continue For
                Dim f As String() = line.Split("~"c)
                ReDim Preserve f(13)
                For i As Integer = 0 To 13
                    f(i) = If(f(i), "").Trim
                Next
                f(0) = f(0).ToUpperInvariant()
                loaded.Add(f)
            Next
            Return loaded
        End Function

        Private Function Rows(command As String, type As String) As String
            Return String.Join("|", Records().Where(Function(r) r(0) = type AndAlso r(1) = TagValue(command, "ZIP").Trim).Select(Function(r) GridRow(r)))
        End Function

        ''' <summary>Six grid columns: primary low, primary high, street, ZIP, ZIP+4 range, carrier route.</summary>
        Private Shared Function GridRow(r As String()) As String
            Dim street As String = String.Join(" ", {r(6), r(7), r(8), r(9)}.Where(Function(s) s <> ""))
            Return r(4) & "~" & r(5) & "~" & street & "~" & r(1) & "~" & r(2) & "-" & r(3) & "~" & r(12)
        End Function

        Private Shared Function CityState(r As String()) As String
            Return r(10).ToUpperInvariant() & " " & r(11).ToUpperInvariant()
        End Function

        Private Shared Function Join(values As IEnumerable(Of String)) As String
            Return String.Join("|", values.Where(Function(v) v.Trim <> "").Distinct())
        End Function

        Private Shared Function Same(a As String, b As String) As Boolean
            Return String.Equals(If(a, "").Trim, If(b, "").Trim, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Corrects one address: the record whose street is in ADDRESS1 and whose primary range holds
        ''' its number, within the ZIP given ("V") or else within the city and state given ("C", the ZIP
        ''' and city taken from the record); "U" when none is found. The reply is an ADDRESS document.
        ''' </summary>
        Private Function Correct(command As String) As String
            Dim add1 As String = TagValue(command, "ADDRESS1").Trim
            Dim add2 As String = TagValue(command, "ADDRESS2").Trim
            Dim city As String = TagValue(command, "CITY").Trim
            Dim state As String = TagValue(command, "STATE").Trim
            Dim zipIn As String = New String(TagValue(command, "ZIP").Where(Function(c) Char.IsDigit(c)).ToArray())
            Dim zip As String = If(zipIn.Length >= 5, zipIn.Substring(0, 5), zipIn)
            Dim firm As String = TagValue(command, "FIRMNAME").Trim
            Dim words As String() = add1.ToUpperInvariant().Split(New Char() {" "c, ","c, "."c}, StringSplitOptions.RemoveEmptyEntries)
            Dim number As Long = -1
            If words.Length > 0 Then Long.TryParse(words(0), number)
            Dim text As String = " " & String.Join(" ", words) & " "

            Dim fits = Function(r As String()) "SHF".Contains(r(0)) AndAlso r(7) <> "" AndAlso text.Contains(" " & r(7).ToUpperInvariant() & " ") AndAlso InRange(number, r)
            Dim valid As String = "U"
            Dim match As String() = Records().FirstOrDefault(Function(r) r(1) = zip AndAlso fits(r))
            If match IsNot Nothing Then
                valid = "V"
            Else
                match = Records().FirstOrDefault(Function(r) Same(r(10), city) AndAlso Same(r(11), state) AndAlso fits(r))
                If match IsNot Nothing Then valid = "C"
            End If
            Dim zip4 As String = ""
            Dim cr As String = ""
            If match IsNot Nothing Then
                add1 = String.Join(" ", {If(number >= 0, number.ToString(), ""), match(6), match(7), match(8), match(9)}.Where(Function(s) s <> "")).ToUpperInvariant()
                city = match(10)
                state = match(11)
                zip = match(1)
                zip4 = match(2)
                cr = match(12)
                If firm = "" Then firm = match(13)
            End If
            Return "<ADDRESS><VALID>" & valid & "</VALID><ADDRESS1>" & Xml(add1) & "</ADDRESS1><ADDRESS2>" & Xml(add2.ToUpperInvariant()) &
                   "</ADDRESS2><CITY>" & Xml(city.ToUpperInvariant()) & "</CITY><STATE>" & Xml(state.ToUpperInvariant()) & "</STATE><ZIP>" & Xml(zip) &
                   "</ZIP><ZIP4>" & Xml(zip4) & "</ZIP4><FIRMNAME>" & Xml(firm.ToUpperInvariant()) & "</FIRMNAME><CR>" & Xml(cr) & "</CR></ADDRESS>"
        End Function

        ''' <summary>The number lies in the record's primary range and has its parity (odd/even ranges run by step 2).</summary>
        Private Shared Function InRange(number As Long, r As String()) As Boolean
            Dim low, high As Long
            If Not Long.TryParse(r(4), low) OrElse Not Long.TryParse(r(5), high) Then Return True
            If number < 0 Then Return False
            If number < low OrElse number > high Then Return False
            Return (low Mod 2) <> (high Mod 2) OrElse (number Mod 2) = (low Mod 2)
        End Function

        Private Shared Function Xml(value As String) As String
            Return SecurityElement.Escape(If(value, ""))
        End Function

    End Class

End Namespace
