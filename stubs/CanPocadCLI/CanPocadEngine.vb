' Stand-in for the native Canadian address-correction engine: the work behind CASerp.doExecute.
' It answers from the reference records it is given, plain text files in the data folders that the
' commands name (see stubs/README.md):
' - CAPCAD.txt in DBPATH (or ROOTDBPATH): one address range a line, in the lookup reply's own
'   layout, 20 fields joined by "~": 0 type, 1-2 unit range, 3-6 house range and suffixes,
'   7 parity, 8 street name, 9 street type, 10 direction, 11 route, 12 city, 13 province,
'   14 postal code, 15-16 PO box range, 17 station, 18-19 box text.
' - flggeo.fsc in the geocode DBPATH: one postal code a line, "postal|latitude|longitude|zone|time zone".
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports EngineStandIn.EngineCommand

Namespace Global.CanPocadCLI

    Friend Class CanPocadEngine

        Private dataPath As String = ""
        Private rootPath As String = ""
        Private records As List(Of String())

        Private Shared ReadOnly PostalCodePattern As New Regex("^[A-Z][0-9][A-Z][0-9][A-Z][0-9]$")

        Friend Function Execute(command As String) As String
            Dim action As String = TagValue(command, "ACTION").Trim.ToUpperInvariant
            If TagValue(command, "DBPATH") <> "" AndAlso action <> "GEOCODEPCLOOKUP" AndAlso action <> "GEOCODEDISTANCEMETER" Then
                If dataPath <> TagValue(command, "DBPATH") OrElse rootPath <> TagValue(command, "ROOTDBPATH") Then records = Nothing
                dataPath = TagValue(command, "DBPATH")
                rootPath = TagValue(command, "ROOTDBPATH")
            End If
            Select Case action
                Case "OPEN_DATA_PCAD", "OPEN_DATA_POCAD"
                    records = Nothing
                    Return ""
                Case "CLOSE_DATA"
                    Close()
                    Return ""
                Case "SERP_CORRECTION_VERSION"
                    Return "4"
                Case "SERP_CORRECTION_EXPIRY_DATE"
                    ' No certified correction data is installed with the stand-in.
                    Return ""
                Case "PCLOOKUP"
                    Dim pc As String = NormalPC(TagValue(command, "POSTAL"))
                    Return String.Join("|", ReferenceRecords().Where(Function(r) NormalPC(r(14)) = pc).Select(Function(r) String.Join("~", r)))
                Case "SINGLE_SUGGEST_PCAD"
                    Return String.Join("|", Suggest(command).Select(Function(r) String.Join("~", r)))
                Case "BATCH_CORRECTION_PCAD", "BATCH_CORRECTION_POCAD"
                    Return Correct(TagValue(command, "ADDRESS1"), TagValue(command, "ADDRESS2"), TagValue(command, "MUNICIPALITY"),
                                   TagValue(command, "PROVINCE"), TagValue(command, "POSTAL"))
                Case "PARSE_UNFORMATTED_ADDRESS"
                    Return ParseUnformatted(TagValue(command, "ADDRESS1"))
                Case "GEOCODEPCLOOKUP"
                    Return Geocode(TagValue(command, "DBPATH"), TagValue(command, "PC1"))
                Case "GEOCODEDISTANCEMETER"
                    Return DistanceMeters(TagValue(command, "LAT1"), TagValue(command, "LONG1"), TagValue(command, "LAT2"), TagValue(command, "LONG2"))
                Case Else
                    Return "Unknown action: " & action
            End Select
        End Function

        Friend Sub Close()
            records = Nothing
        End Sub

        Private Function ReferenceRecords() As List(Of String())
            If records IsNot Nothing Then Return records
            records = New List(Of String())
            For Each folder As String In {dataPath, rootPath}
                Dim file As String = If(folder = "", "", Path.Combine(folder, "CAPCAD.txt"))
                If file = "" OrElse Not IO.File.Exists(file) Then Continue For
                For Each line As String In IO.File.ReadAllLines(file)
                    If line.Trim = "" OrElse line.TrimStart.StartsWith("#") Then Continue For
                    Dim f As String() = line.Split("~"c)
                    ReDim Preserve f(19)
                    For i As Integer = 0 To 19
                        If f(i) Is Nothing Then f(i) = ""
                    Next
                    records.Add(f)
                Next
                Exit For
            Next
            Return records
        End Function

        ''' <summary>The records of the postal code, else those of the street name in the municipality.</summary>
        Private Function Suggest(command As String) As IEnumerable(Of String())
            Dim pc As String = NormalPC(TagValue(command, "POSTAL"))
            Dim byPC = ReferenceRecords().Where(Function(r) pc <> "" AndAlso NormalPC(r(14)) = pc).ToList()
            If byPC.Count > 0 Then Return byPC
            Dim address As String = " " & Words(TagValue(command, "ADDRESS1") & " " & TagValue(command, "ADDRESS2")) & " "
            Dim city As String = Words(TagValue(command, "MUNICIPALITY"))
            Return ReferenceRecords().Where(Function(r) r(8).Trim <> "" AndAlso address.Contains(" " & Words(r(8)) & " ") _
                                                AndAlso (city = "" OrElse Words(r(12)) = city))
        End Function

        ''' <summary>
        ''' Corrects one address against the records: "V" when its postal code is a record's and the
        ''' street (if the record names one) is in the address, "C" when the postal code is wrong or
        ''' missing but the street and municipality find one record (whose postal code, municipality and
        ''' province are taken), "U" otherwise. Reply: status+address1+address2+municipality+province+
        ''' postal code, then empty fields up to field 25, which repeats the status.
        ''' </summary>
        Private Function Correct(add1 As String, add2 As String, city As String, prov As String, postal As String) As String
            Dim pc As String = NormalPC(postal)
            Dim address As String = " " & Words(add1 & " " & add2) & " "
            Dim status As String = "U"
            Dim match As String() = ReferenceRecords().FirstOrDefault(
                Function(r) NormalPC(r(14)) = pc AndAlso (r(8).Trim = "" OrElse address.Contains(" " & Words(r(8)) & " ")))
            If match IsNot Nothing Then
                status = "V"
            Else
                Dim candidates = ReferenceRecords().Where(Function(r) r(8).Trim <> "" AndAlso address.Contains(" " & Words(r(8)) & " ") _
                                                              AndAlso Words(r(12)) = Words(city)).ToList()
                If candidates.Select(Function(r) NormalPC(r(14))).Distinct().Count() = 1 Then
                    match = candidates(0)
                    status = "C"
                End If
            End If
            If match IsNot Nothing Then
                city = match(12)
                If match(13).Trim <> "" Then prov = match(13)
                pc = NormalPC(match(14))
            End If
            If PostalCodePattern.IsMatch(pc) Then pc = pc.Substring(0, 3) & " " & pc.Substring(3)
            Dim fields(25) As String
            For i As Integer = 0 To 25
                fields(i) = ""
            Next
            fields(0) = status
            fields(1) = add1.Trim.ToUpperInvariant()
            fields(2) = add2.Trim.ToUpperInvariant()
            fields(3) = city.Trim.ToUpperInvariant()
            fields(4) = prov.Trim.ToUpperInvariant()
            fields(5) = If(pc = "", postal, pc)
            fields(25) = status
            Return String.Join("+", fields)
        End Function

        ''' <summary>
        ''' Splits a one-line address "street, municipality province postal code" into the same reply
        ''' as a correction of its parts.
        ''' </summary>
        Private Function ParseUnformatted(text As String) As String
            Dim rest As String = If(text, "").Trim
            Dim postal As String = ""
            Dim m As Match = Regex.Match(rest, "([A-Za-z][0-9][A-Za-z])\s*([0-9][A-Za-z][0-9])\s*$")
            If m.Success Then
                postal = m.Groups(1).Value & m.Groups(2).Value
                rest = rest.Substring(0, m.Index).Trim.TrimEnd(","c).Trim
            End If
            Dim prov As String = ""
            m = Regex.Match(rest, "[\s,]([A-Za-z]{2})$")
            If m.Success Then
                prov = m.Groups(1).Value
                rest = rest.Substring(0, m.Index).Trim.TrimEnd(","c).Trim
            End If
            Dim city As String = ""
            Dim comma As Integer = rest.LastIndexOf(","c)
            If comma >= 0 Then
                city = rest.Substring(comma + 1).Trim
                rest = rest.Substring(0, comma).Trim
            End If
            Return Correct(rest, "", city, prov, postal)
        End Function

        ''' <summary>"V|latitude|longitude|zone|time zone" for a postal code in flggeo.fsc, "U|" when it has none.</summary>
        Private Shared Function Geocode(folder As String, postal As String) As String
            Dim file As String = Path.Combine(If(folder, ""), "flggeo.fsc")
            If Not IO.File.Exists(file) Then Return "F"
            Dim pc As String = NormalPC(postal)
            For Each line As String In IO.File.ReadAllLines(file)
                Dim f As String() = line.Split("|"c)
                If f.Length >= 5 AndAlso NormalPC(f(0)) = pc Then
                    Return "V|" & f(1).Trim & "|" & f(2).Trim & "|" & f(3).Trim & "|" & f(4).Trim
                End If
            Next
            Return "U|"
        End Function

        ''' <summary>The great-circle distance in metres between two points given in degrees.</summary>
        Private Shared Function DistanceMeters(lat1 As String, long1 As String, lat2 As String, long2 As String) As String
            Dim a1, o1, a2, o2 As Double
            If Not (ParseNumber(lat1, a1) AndAlso ParseNumber(long1, o1) AndAlso ParseNumber(lat2, a2) AndAlso ParseNumber(long2, o2)) Then Return "0"
            Const EarthRadius As Double = 6371000.0
            Dim dLat As Double = (a2 - a1) * Math.PI / 180
            Dim dLong As Double = (o2 - o1) * Math.PI / 180
            Dim h As Double = Math.Sin(dLat / 2) ^ 2 + Math.Cos(a1 * Math.PI / 180) * Math.Cos(a2 * Math.PI / 180) * Math.Sin(dLong / 2) ^ 2
            Return (2 * EarthRadius * Math.Asin(Math.Min(1, Math.Sqrt(h)))).ToString(CultureInfo.CurrentCulture)
        End Function

        Private Shared Function ParseNumber(text As String, ByRef value As Double) As Boolean
            Return Double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, value) OrElse
                   Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, value)
        End Function

        Private Shared Function NormalPC(value As String) As String
            Return If(value, "").Replace(" ", "").Trim.ToUpperInvariant()
        End Function

        Private Shared Function Words(value As String) As String
            Return String.Join(" ", If(value, "").ToUpperInvariant().Split(New Char() {" "c, ","c, "."c}, StringSplitOptions.RemoveEmptyEntries))
        End Function

    End Class

End Namespace
