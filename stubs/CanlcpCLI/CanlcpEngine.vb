' Stand-in for the native Canadian presort engine: the work behind Canlcp.doExecute.
' The sort groups the pieces it is given by postal code into bundles, containers and pallets by the
' counts and weights that the command passes; the deposit-office lookups answer from the office
' records in the dmdDO.fsc file of the data folder that the command names (see stubs/README.md).
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports EngineStandIn.EngineCommand

Namespace Global.CanlcpCLI

    Friend Class CanlcpEngine

        Private ReadOnly owner As Canlcp

        Friend Sub New(owner As Canlcp)
            Me.owner = owner
        End Sub

#Region "Deposit offices"

        ''' <summary>
        ''' ACTION 1 lists the offices of a province and city (and mail size), ACTION 2 checks an
        ''' office by province, city, postal code (and outlet), ACTION 3 finds an office by postal
        ''' code ("NONE" when there is none), ACTION 4 also checks that the office takes the mail size.
        ''' </summary>
        Friend Function Execute(command As String) As String
            Dim action As String = TagValue(command, "ACTION").Trim
            If action = "" Then Return "The presort stand-in sorts in memory only (doExecute with the piece table)."
            Dim offices As List(Of String()) = ReadOffices(TagValue(command, "DMDPATH"))
            Dim prov As String = TagValue(command, "FILTERPROV").Trim
            Dim city As String = TagValue(command, "FILTERCITY").Trim
            Dim pc As String = NormalPC(TagValue(command, "FILTERPC"))
            Dim outlet As String = TagValue(command, "FILTEROUTLETNUMBER").Trim
            Select Case action
                Case "1"
                    Dim size As String = TagValue(command, "FILTERSIZE").Trim
                    Dim found As New List(Of String)
                    For Each o As String() In offices
                        If Matches(o(3), prov) AndAlso Matches(o(8), city) AndAlso TakesSize(o, size) Then
                            found.Add(String.Join("+", o, 0, 8))
                        End If
                    Next
                    Return String.Join("|", found)
                Case "2", "4"
                    Dim size As String = If(action = "4", TagValue(command, "MAILSIZE").Trim, "")
                    For Each o As String() In offices
                        If Matches(o(3), prov) AndAlso Matches(o(8), city) AndAlso NormalPC(o(4)) = pc _
                            AndAlso (outlet = "" OrElse String.Equals(o(0).Trim, outlet, StringComparison.OrdinalIgnoreCase)) _
                            AndAlso TakesSize(o, size) Then
                            Return "1"
                        End If
                    Next
                    Return "0"
                Case "3"
                    For Each o As String() In offices
                        If NormalPC(o(4)) = pc Then Return String.Join("+", o, 0, 8)
                    Next
                    Return "NONE"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' One office a line: outlet+name+region+jurisdiction+postal code+site+long programming (0/1)+
        ''' oversize (0/1)+city+mail sizes (e.g. "1 2"; empty takes every size). Blank and '#' lines are skipped.
        ''' </summary>
        Private Shared Function ReadOffices(dmdPath As String) As List(Of String())
            Dim offices As New List(Of String())
            Dim file As String = Path.Combine(If(dmdPath, ""), "dmdDO.fsc")
            If Not IO.File.Exists(file) Then Return offices
            For Each line As String In IO.File.ReadAllLines(file)
                If line.Trim = "" OrElse line.TrimStart.StartsWith("#") Then Continue For
                Dim f As String() = line.Split("+"c)
                If f.Length < 8 Then Continue For
                ReDim Preserve f(9)
                For i As Integer = 0 To 9
                    If f(i) Is Nothing Then f(i) = ""
                Next
                offices.Add(f)
            Next
            Return offices
        End Function

        Private Shared Function Matches(value As String, filter As String) As Boolean
            Return filter = "" OrElse String.Equals(value.Trim, filter, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function TakesSize(office As String(), size As String) As Boolean
            If size = "" OrElse office(9).Trim = "" Then Return True
            Return office(9).Split(" "c, ","c).Contains(size)
        End Function

#End Region

#Region "Sort"

        Private Class Piece
            Public Id As String
            Public PC As String
            Public Weight As Double
            Public Thickness As Double
            Public Coded As Boolean
        End Class

        Private Class Bundle
            Public Number As Integer
            Public Type As String
            Public FSA As String
            Public Prov As String
            Public Pieces As New List(Of Piece)
            Public Container As Container
            Public NumberInContainer As Integer

            Public ReadOnly Property Weight As Double
                Get
                    Return Pieces.Sum(Function(p) p.Weight)
                End Get
            End Property
        End Class

        Private Class Container
            Public Number As Integer
            Public Type As String
            Public Prov As String
            Public Bundles As New List(Of Bundle)
            Public Pallet As Integer

            Public ReadOnly Property PieceCount As Integer
                Get
                    Return Bundles.Sum(Function(b) b.Pieces.Count)
                End Get
            End Property

            Public ReadOnly Property Weight As Double
                Get
                    Return Bundles.Sum(Function(b) b.Weight)
                End Get
            End Property
        End Class

        Private Shared ReadOnly PostalCodePattern As New Regex("^[A-Z][0-9][A-Z][0-9][A-Z][0-9]$")

        ''' <summary>
        ''' Sorts the pieces: coded pieces in postal-code order, grouped by forward sortation area (the
        ''' first three characters) into bundles of at most MAXBUNDLE pieces; bundles of one province
        ''' into containers of at most MAXCONTAINER pieces and MAXCONTAINERWIEGHTGRAMS grams; with
        ''' a pallet type (PALLET 3002 or 3004), containers onto pallets of at most MAXPALLETWEIGHTGRAMS
        ''' grams and the containers-per-pallet maximum of the container type. Pieces without a
        ''' valid postal code go last, as residue. Writes the per-piece results to ADDLISTRESULTFILE
        ''' (iaddressid,buntype,dmc,pc,listorder,pallet,bun,bag,bagbun,breaks,oel,price) and fills the
        ''' save, pallet, tray and bundle tables.
        ''' </summary>
        Friend Function Sort(command As String, pieces As DataTable, saveTable As DataTable, palletTable As DataTable, trayTable As DataTable, bundleTable As DataTable) As String
            owner.SetStatus("Reading pieces", 0)
            Dim colId As Integer = IntValue(command, "COLUMNIADDRESSID", 0)
            Dim colPC As Integer = IntValue(command, "COLUMNPC", -1)
            Dim colWeight As Integer = IntValue(command, "COLUMNWEIGHT", -1)
            Dim colThickness As Integer = IntValue(command, "COLUMNTHICKNESS", -1)
            Dim variable As Boolean = IntValue(command, "VARIABLETHICKNESS", 0) <> 0
            Dim pieceWeight As Double = NumValue(command, "PIECEWEIGHTGRAMS", 0)
            Dim pieceThickness As Double = NumValue(command, "PIECETHICKNESS", 0)
            Dim maxBundle As Integer = IntValue(command, "MAXBUNDLE", 0)
            Dim maxContainer As Integer = IntValue(command, "MAXCONTAINER", 0)
            Dim maxContainerWeight As Double = NumValue(command, "MAXCONTAINERWIEGHTGRAMS", 0)
            ' PALLET is the pallet type: 3002 pallet, 3004 monotainer; 3001 (or none) sorts without pallets.
            Dim palletType As Integer = IntValue(command, "PALLET", 0)
            Dim palletized As Boolean = palletType = 3002 OrElse palletType = 3004
            Dim maxPalletWeight As Double = NumValue(command, "MAXPALLETWEIGHTGRAMS", 0)
            ' Containers per pallet: the letterflatainer limit for container type 2005, else the flat tub limit.
            Dim maxPalletContainers As Integer = If(IntValue(command, "CONTAINERTYPE", 0) = 2005,
                                                    IntValue(command, "PALLETLETTERFLATAINERMAX", 0), IntValue(command, "PALLETFLATTUBMAX", 0))
            Dim spaceInPC As Boolean = IntValue(command, "SPACEINPC", 0) <> 0
            Dim resultFile As String = TagValue(command, "ADDLISTRESULTFILE")
            Dim depotPC As String = TagValue(command, "PCOFDEPOSIT")
            Dim depositDate As String = DateText(TagValue(command, "MAILINGDATE"))
            If maxBundle <= 0 Then maxBundle = 50
            If colPC < 0 OrElse colPC >= pieces.Columns.Count Then Return "The postal code column is not given."
            If resultFile = "" Then Return "The result file is not given."

            Dim coded As New List(Of Piece)
            Dim residue As New List(Of Piece)
            For Each row As DataRow In pieces.Rows
                Dim p As New Piece With {
                    .Id = row(colId).ToString(),
                    .PC = row(colPC).ToString().Replace(" ", "").ToUpperInvariant(),
                    .Weight = If(variable AndAlso colWeight >= 0, AnyNumber(row(colWeight), pieceWeight), pieceWeight),
                    .Thickness = If(variable AndAlso colThickness >= 0, AnyNumber(row(colThickness), pieceThickness), pieceThickness)}
                p.Coded = PostalCodePattern.IsMatch(p.PC)
                If p.Coded Then coded.Add(p) Else residue.Add(p)
            Next
            ' A stable sort keeps the caller's order within one postal code.
            coded = coded.Select(Function(p, i) New With {p, i}).OrderBy(Function(x) x.p.PC, StringComparer.Ordinal).ThenBy(Function(x) x.i).Select(Function(x) x.p).ToList()
            owner.SetStatus("Building bundles", 20)

            Dim bundles As New List(Of Bundle)
            For Each fsaGroup In coded.GroupBy(Function(p) p.PC.Substring(0, 3))
                Dim current As Bundle = Nothing
                For Each p As Piece In fsaGroup
                    If current Is Nothing OrElse current.Pieces.Count >= maxBundle Then
                        current = New Bundle With {.Number = bundles.Count + 1, .Type = "DF", .FSA = fsaGroup.Key, .Prov = Province(fsaGroup.Key)}
                        bundles.Add(current)
                    End If
                    current.Pieces.Add(p)
                Next
            Next
            Dim residueBundle As Bundle = Nothing
            For Each p As Piece In residue
                If residueBundle Is Nothing OrElse residueBundle.Pieces.Count >= maxBundle Then
                    residueBundle = New Bundle With {.Number = bundles.Count + 1, .Type = "RES", .FSA = "", .Prov = ""}
                    bundles.Add(residueBundle)
                End If
                residueBundle.Pieces.Add(p)
            Next
            owner.SetStatus("Filling containers", 45)

            Dim containers As New List(Of Container)
            Dim open As Container = Nothing
            For Each b As Bundle In bundles
                Dim fits As Boolean = open IsNot Nothing AndAlso open.Prov = b.Prov AndAlso open.Type = b.Type _
                    AndAlso (maxContainer <= 0 OrElse open.PieceCount + b.Pieces.Count <= maxContainer) _
                    AndAlso (maxContainerWeight <= 0 OrElse open.Weight + b.Weight <= maxContainerWeight)
                If Not fits Then
                    open = New Container With {.Number = containers.Count + 1, .Type = b.Type, .Prov = b.Prov}
                    containers.Add(open)
                End If
                open.Bundles.Add(b)
                b.Container = open
                b.NumberInContainer = open.Bundles.Count
            Next

            Dim pallets As New List(Of List(Of Container))
            If palletized Then
                owner.SetStatus("Loading pallets", 60)
                Dim load As List(Of Container) = Nothing
                Dim loadWeight As Double = 0
                For Each c As Container In containers
                    If load Is Nothing OrElse (maxPalletWeight > 0 AndAlso loadWeight + c.Weight > maxPalletWeight) _
                        OrElse (maxPalletContainers > 0 AndAlso load.Count >= maxPalletContainers) Then
                        load = New List(Of Container)
                        pallets.Add(load)
                        loadWeight = 0
                    End If
                    load.Add(c)
                    loadWeight += c.Weight
                    c.Pallet = pallets.Count
                Next
            End If
            owner.SetStatus("Writing results", 75)

            Dim listOrder As Integer = 0
            Dim lines As New StringBuilder()
            For Each b As Bundle In bundles
                For Each p As Piece In b.Pieces
                    listOrder += 1
                    Dim pcOut As String = If(p.Coded AndAlso spaceInPC, p.PC.Substring(0, 3) & " " & p.PC.Substring(3), p.PC)
                    lines.Append(CsvField(p.Id)).Append(","c).Append(b.Type).Append(","c).Append(b.FSA).Append(","c).
                        Append(CsvField(pcOut)).Append(","c).Append(listOrder).Append(","c).Append(b.Container.Pallet).Append(","c).
                        Append(b.Number).Append(","c).Append(b.Container.Number).Append(","c).Append(BagBun(b, palletized)).Append(",,").
                        Append(Trim(b.Type & " " & b.FSA)).Append(",0").Append(vbCrLf)
                Next
            Next
            File.WriteAllText(resultFile, lines.ToString(), Encoding.Default)

            For Each b As Bundle In bundles
                bundleTable.Rows.Add(b.Container.Pallet, b.Container.Number, b.NumberInContainer, b.Number, b.Pieces.Count,
                                     b.Pieces.Sum(Function(p) p.Thickness), b.Type, "", FirstPC(b.Pieces), "", b.Prov, "", "", "", "",
                                     Trim(b.Type & " " & b.FSA), "", BagBun(b, palletized), 0)
            Next
            For Each c As Container In containers
                Dim all As List(Of Piece) = c.Bundles.SelectMany(Function(b) b.Pieces).ToList()
                Dim full As Double = If(maxContainer > 0, 100.0 * all.Count / maxContainer, If(maxContainerWeight > 0, 100.0 * c.Weight / maxContainerWeight, 100.0))
                trayTable.Rows.Add(c.Number, c.Pallet, c.Type, c.Prov, FirstPC(all), Trim(c.Type & " " & c.Prov), c.Bundles(0).FSA, "",
                                   c.Bundles.Count, all.Count, c.Weight, Math.Round(full, 2), 1, depositDate, c.Number, "", "", "",
                                   depotPC, "", FirstPC(all), LastPC(all))
            Next
            For i As Integer = 0 To pallets.Count - 1
                Dim load As List(Of Container) = pallets(i)
                Dim all As List(Of Piece) = load.SelectMany(Function(c) c.Bundles).SelectMany(Function(b) b.Pieces).ToList()
                palletTable.Rows.Add(i + 1, load(0).Type, load(0).Prov, FirstPC(all), "", 1, depositDate, i + 1, "", load.Count,
                                     load.Sum(Function(c) c.Bundles.Count), all.Count, "", "", "", "", "", "", "", FirstPC(all), LastPC(all))
            Next

            Dim rural As Integer = coded.Where(Function(p) p.PC(1) = "0"c).Count()
            saveTable.Rows.Add("UrbanDMDCnt", "0")
            saveTable.Rows.Add("RuralRRCnt", "0")
            saveTable.Rows.Add("UrbanDFCnt", (coded.Count - rural).ToString())
            saveTable.Rows.Add("RuralDFCnt", rural.ToString())
            saveTable.Rows.Add("GroupDCFCnt", "0")
            saveTable.Rows.Add("GroupFCPCnt", "0")
            saveTable.Rows.Add("GroupResidueCnt", residue.Count.ToString())
            saveTable.Rows.Add("TotalPieces", listOrder.ToString())
            saveTable.Rows.Add("TotalBundles", bundles.Count.ToString())
            saveTable.Rows.Add("TotalContainers", containers.Count.ToString())
            saveTable.Rows.Add("TotalPallets", pallets.Count.ToString())
            owner.SetStatus("Sort complete", 100)
            Return ""
        End Function

        Private Shared Function BagBun(b As Bundle, palletized As Boolean) As String
            Dim s As String = b.Container.Number & "/" & b.Number
            If palletized Then s = b.Container.Pallet & "-" & s
            Return s
        End Function

        Private Shared Function FirstPC(pieces As List(Of Piece)) As String
            Dim p As Piece = pieces.FirstOrDefault(Function(x) x.Coded)
            Return If(p Is Nothing, "", p.PC)
        End Function

        Private Shared Function LastPC(pieces As List(Of Piece)) As String
            Dim p As Piece = pieces.LastOrDefault(Function(x) x.Coded)
            Return If(p Is Nothing, "", p.PC)
        End Function

        ''' <summary>The province of a postal code's first letter.</summary>
        Private Shared Function Province(fsa As String) As String
            Select Case fsa(0)
                Case "A"c : Return "NL"
                Case "B"c : Return "NS"
                Case "C"c : Return "PE"
                Case "E"c : Return "NB"
                Case "G"c, "H"c, "J"c : Return "QC"
                Case "K"c, "L"c, "M"c, "N"c, "P"c : Return "ON"
                Case "R"c : Return "MB"
                Case "S"c : Return "SK"
                Case "T"c : Return "AB"
                Case "V"c : Return "BC"
                Case "X"c : Return "NT"
                Case "Y"c : Return "YT"
                Case Else : Return ""
            End Select
        End Function

        Private Shared Function CsvField(value As String) As String
            Return value.Replace(","c, " "c).Replace(""""c, " "c)
        End Function

        Private Shared Function DateText(value As String) As String
            Dim d As Date
            If Date.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse Date.TryParse(value, d) Then
                Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            End If
            Return value
        End Function

        Private Shared Function IntValue(command As String, tag As String, fallback As Integer) As Integer
            Dim v As Double
            If Double.TryParse(TagValue(command, tag), NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return CInt(v)
            Return fallback
        End Function

        Private Shared Function NumValue(command As String, tag As String, fallback As Double) As Double
            Return AnyNumber(TagValue(command, tag), fallback)
        End Function

        Private Shared Function AnyNumber(value As Object, fallback As Double) As Double
            Dim v As Double
            If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso Double.TryParse(value.ToString(), NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return v
            Return fallback
        End Function

#End Region

        Private Shared Function NormalPC(value As String) As String
            Return If(value, "").Replace(" ", "").Trim.ToUpperInvariant()
        End Function

    End Class

End Namespace
