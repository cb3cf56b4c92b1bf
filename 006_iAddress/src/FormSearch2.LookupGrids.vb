' Fills the search form's seven-column result grid with address ranges from either of two sources.
' One source is a postal-code lookup result: records split on "|" with fields split on "~". The
' other is a correction string whose "+" items are parsed by PostalAddress.CPostalAddress. Both
' loaders call ResetGrid first, so each load replaces the grid's columns and rows. Button handlers
' either build a Common_Address query from the selected province, city and street and pass it to
' LoadGrid, or send a code through caPCAD.PCLookup into LoadGridPCLookup. Option Compare Text
' makes the string "=", Select Case and InStr tests below compare without regard to case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class FormSearch2
    Inherits System.Windows.Forms.Form

#Region "Load Grid"
    ''' <summary>
    ''' Turns each "|" record of val into one grid row, keeping only rows that pass the word filter.
    ''' Each record is expected to hold at least 20 "~" fields, since indexes up to 19 are read. A
    ''' shorter record throws, and the Catch ends the whole load, leaving the rows added so far.
    ''' With an empty filterText every record is shown.
    ''' </summary>
    Private Sub LoadGridPCLookup(ByVal val As String, Optional ByVal filterText As String = "")
        filterText = RemoveAccents(filterText)
        Try
            ResetGrid()
            Dim strHouseSubMult As String
            Dim lCommaPos As Integer
            Dim strWordString As String
            Dim strWord As String
            ' RemoveEmptyEntries drops blank records, so a trailing or doubled "|" adds no row.
            Dim valArray() As String = val.Split(New Char() {"|"c}, System.StringSplitOptions.RemoveEmptyEntries)
            For Each item As String In valArray
                Dim splitArray() As String = item.Split("~")
                ' Seven slots (0 to 6) match the seven columns built by ResetGrid. Slot 6,
                ' "Order", is never set here and stays empty.
                Dim stringArray(6) As String
                Dim blOKToAdd As Boolean = False

                If filterText = "" Then
                    blOKToAdd = True
                End If
                'loop through addressfilter words to see if at least one is in the street string
                strWordString = Replace(splitArray(8), "'", "' ")
                Do While strWordString <> ""
                    lCommaPos = InStr(strWordString, " ")
                    If lCommaPos = 0 Then
                        strWord = strWordString
                        strWordString = ""
                    Else
                        strWord = Mid(strWordString, 1, lCommaPos - 1)
                        strWordString = Mid(strWordString, lCommaPos + 1)
                    End If
                    If WordIsArticle(strWord) = False Then
                        'Address filter is not one of these words, continue with word check
                        If InStr(filterText, strWord) > 0 Or Trim(filterText) = "" Then
                            blOKToAdd = True
                        End If
                    End If
                Loop

                If blOKToAdd = True Then
                    ' Builds the house range from fields 3 to 7. For example, fields 3="10",
                    ' 4="2", 5="20", 6="" and 7="2" give "10(½)", then Lt(" to "), then "20", a
                    ' space and Lt("Even"). Suffix codes 1, 2 and 3 become ¼, ½ and ¾; any other
                    ' suffix is shown as it is.
                    If Len(splitArray(3) & splitArray(5)) > 0 Then
                        stringArray(0) = splitArray(3) 'House
                        If splitArray(4) <> "" Then
                            strHouseSubMult = splitArray(4)
                            If strHouseSubMult = "1" Then
                                stringArray(0) = stringArray(0) & "(" & "¼" & ")"
                            ElseIf strHouseSubMult = "2" Then
                                stringArray(0) = stringArray(0) & "(" & "½" & ")"
                            ElseIf strHouseSubMult = "3" Then
                                stringArray(0) = stringArray(0) & "(" & "¾" & ")"
                            Else
                                stringArray(0) = stringArray(0) & "(" & splitArray(4) & ")"
                            End If
                        End If
                        stringArray(0) = stringArray(0) & Lt(" to ") & splitArray(5)
                        If splitArray(6) <> "" Then
                            strHouseSubMult = splitArray(6)
                            If strHouseSubMult = "1" Then
                                stringArray(0) = stringArray(0) & "(" & "¼" & ")"
                            ElseIf strHouseSubMult = "2" Then
                                stringArray(0) = stringArray(0) & "(" & "½" & ")"
                            ElseIf strHouseSubMult = "3" Then
                                stringArray(0) = stringArray(0) & "(" & "¾" & ")"
                            Else
                                stringArray(0) = stringArray(0) & "(" & splitArray(6) & ")"
                            End If
                        End If
                        If splitArray(7) = "1" Then
                            stringArray(0) = stringArray(0) & " " & Lt("Odd")
                        ElseIf splitArray(7) = "2" Then
                            stringArray(0) = stringArray(0) & " " & Lt("Even")
                        End If
                    Else
                        stringArray(0) = ""
                    End If
                    ' The unit column is filled only when field 1 or field 2 has text. Even then,
                    ' both ends are always joined with " to ", so one empty end leaves a dangling
                    ' " to ".
                    If Len(splitArray(1) & splitArray(2)) > 0 Then
                        stringArray(1) = splitArray(1) & Lt(" to ") & splitArray(2) 'Unit
                    Else
                        stringArray(1) = ""
                    End If

                    ' The record type in field 0 decides how the name column is built. For types 5
                    ' and F it is "GD" plus field 17. For type 4 it is fields 18 and 19. For types
                    ' 3, D and E it is field 17 alone. Any other type becomes a street built from
                    ' fields 8, 9 and 10.
                    Select Case splitArray(0)
                        Case "5", "F"
                            stringArray(2) = "GD" & " " & splitArray(17) 'Street
                        Case "4"
                            stringArray(2) = splitArray(18) & " " & splitArray(19) 'POBox
                        Case "3", "D", "E"
                            stringArray(2) = splitArray(17)
                        Case Else
                            Dim strStreetType As String
                            Dim strStreetDirection As String
                            strStreetType = splitArray(9).Trim
                            strStreetDirection = splitArray(8)
                            ' A French street type goes before the name unless the name starts
                            ' with a digit. An empty field 8 counts as not starting with a
                            ' digit.
                            If IsFrench(strStreetType) And Not IsNumeric(VB.Left(strStreetDirection, 1)) Then
                                ' The inner Trim stops a trailing space when field 10 is empty.
                                ' For example, with IsFrench false, field 8 "Main", field 9 "St"
                                ' and field 10 "" give "Main St".
                                stringArray(2) = strStreetType & " " & (strStreetDirection & " " & splitArray(10)).Trim
                            Else
                                stringArray(2) = strStreetDirection & " " & (strStreetType & " " & splitArray(10)).Trim
                            End If
                    End Select

                    stringArray(3) = splitArray(12) 'City
                    stringArray(4) = splitArray(14) 'Postal
                    ' Fields 15 and 16 are a box range. Equal ends give "PO Box 12 " and different
                    ' ends give "PO Boxes 12 - 20 ". The trailing space separates the range from
                    ' the label appended below.
                    If Not String.IsNullOrWhiteSpace(splitArray(15)) Then
                        If splitArray(15) = splitArray(16) Then
                            stringArray(5) = Lt("PO Box") & Space(1) & splitArray(15) & Space(1)
                        Else
                            stringArray(5) = Lt("PO Boxes") & Space(1) & splitArray(15) & " - " & splitArray(16) & Space(1)
                        End If
                    End If
                    Dim altRoute As String = ""

                    ' altRoute is still empty when cases B, D, C and E run. Those rows therefore
                    ' get only the translated label and a space, such as Lt("LVR:") followed by "
                    ' ".
                    Select Case splitArray(0)
                        Case "A"
                            altRoute = Lt("Building")
                        Case "B", "D"
                            altRoute = Lt("LVR:") & " " & altRoute
                        Case "C", "E"
                            altRoute = Lt("Gov:") & " " & altRoute
                        Case "F"
                            altRoute = Lt("GD")
                    End Select
                    stringArray(5) = stringArray(5) & altRoute 'Alternative Address
                    DisplayGrid.Rows.Add(stringArray)
                End If
            Next
            ' This one-time resize fits each column to its displayed cells and replaces the
            ' starting widths from ResetGrid.
            DisplayGrid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Catch ex As Exception
            GenericException(ex, Le("IADD:2140"), Le("LoadGrid by PC failed"), Le("LoadGridPCLookup"))
        End Try
    End Sub
    ''' <summary>
    ''' Shows each "+"-bearing item of corrString as one row, using the parsed fields of
    ''' PostalAddress.CPostalAddress. Items without "+" are skipped silently. Errors go to
    ''' GenericException with the same code and text as the postal-code loader.
    ''' </summary>
    Private Sub LoadGridCorrectionString(ByVal corrString As String)
        Try
            ResetGrid()
            Dim strCorrSplit() As String = corrString.Split(New Char() {"|"c}, System.StringSplitOptions.RemoveEmptyEntries)
            For Each strItem As String In strCorrSplit
                If strItem.Contains("+") Then
                    Dim pCorAddress As New PostalAddress.CPostalAddress(strItem)
                    Dim stringArray(6) As String
                    ' Both ends present give "12 to 20" (with Lt("to")). A single present end is
                    ' shown alone. Blank or whitespace ends count as absent, so two blank ends
                    ' leave an empty cell.
                    If Not String.IsNullOrWhiteSpace(pCorAddress.StreetNumberFrom) AndAlso Not String.IsNullOrWhiteSpace(pCorAddress.StreetNumberTo) Then
                        stringArray(0) = pCorAddress.StreetNumberFrom & Space(1) & Lt("to") & Space(1) & pCorAddress.StreetNumberTo
                    ElseIf Not String.IsNullOrWhiteSpace(pCorAddress.StreetNumberFrom) Then
                        stringArray(0) = pCorAddress.StreetNumberFrom
                    ElseIf Not String.IsNullOrWhiteSpace(pCorAddress.StreetNumberTo) Then
                        stringArray(0) = pCorAddress.StreetNumberTo
                    Else
                        stringArray(0) = String.Empty
                    End If

                    If Not String.IsNullOrWhiteSpace(pCorAddress.UnitNumberFrom) AndAlso Not String.IsNullOrWhiteSpace(pCorAddress.UnitNumberTo) Then
                        stringArray(1) = pCorAddress.UnitNumberFrom & Space(1) & Lt("to") & Space(1) & pCorAddress.UnitNumberTo
                    ElseIf Not String.IsNullOrWhiteSpace(pCorAddress.UnitNumberFrom) Then
                        stringArray(1) = pCorAddress.UnitNumberFrom
                    ElseIf Not String.IsNullOrWhiteSpace(pCorAddress.UnitNumberTo) Then
                        stringArray(1) = pCorAddress.UnitNumberTo
                    Else
                        stringArray(1) = String.Empty
                    End If
                    stringArray(2) = pCorAddress.StreetName
                    stringArray(3) = pCorAddress.Municipality
                    stringArray(4) = pCorAddress.Postal
                    stringArray(5) = pCorAddress.EInfo

                    ' A row is added only if at least one of its six shown fields has non-blank
                    ' text, so fully empty parses never reach the grid.
                    If Not String.IsNullOrWhiteSpace(stringArray(0) & stringArray(1) & stringArray(2) & stringArray(3) & stringArray(4) & stringArray(5)) Then
                        DisplayGrid.Rows.Add(stringArray)
                    End If
                End If
            Next
            DisplayGrid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Catch ex As Exception
            GenericException(ex, Le("IADD:2140"), Le("LoadGrid by PC failed"), Le("LoadGridPCLookup"))
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid's columns from scratch so that their order matches stringArray slots 0 to
    ''' 6 in both loaders. ClearGrid runs first, because otherwise the Columns.Add calls would
    ''' append to the columns already there.
    ''' </summary>
    Private Sub ResetGrid()
        ClearGrid()
        DisplayGrid.Columns.Add(GenerateDataGridViewColumn(Lt("Street #"), 1500, DataGridViewContentAlignment.MiddleCenter))
        DisplayGrid.Columns.Add(GenerateDataGridViewColumn(Lt("Suite #"), 1500, DataGridViewContentAlignment.MiddleCenter))
        DisplayGrid.Columns.Add(GenerateDataGridViewColumn(Lt("Name"), 2500, DataGridViewContentAlignment.MiddleCenter))
        DisplayGrid.Columns.Add(GenerateDataGridViewColumn(Lt("City"), 2000, DataGridViewContentAlignment.MiddleCenter))
        DisplayGrid.Columns.Add(GenerateDataGridViewColumn(Lt("Postal"), 750, DataGridViewContentAlignment.MiddleCenter))
        DisplayGrid.Columns.Add(GenerateDataGridViewColumn(Lt("Other"), 2000, DataGridViewContentAlignment.MiddleCenter))
        DisplayGrid.Columns.Add(GenerateDataGridViewColumn(Lt("Order"), 500, DataGridViewContentAlignment.MiddleCenter))
    End Sub
    Private Sub ClearGrid()
        'clear all rows
        DisplayGrid.Rows.Clear()
        'clear all columns
        DisplayGrid.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Builds a text column with a fixed starting width. AutoSizeMode None keeps the column from
    ''' resizing on its own, so its width changes only through the explicit AutoResizeColumns call
    ''' after loading, or by hand.
    ''' </summary>
    Private Function GenerateDataGridViewColumn(ByVal headerText As String, ByVal width As Integer, ByVal alignment As DataGridViewContentAlignment) As DataGridViewTextBoxColumn
        Dim column As New DataGridViewTextBoxColumn
        With column
            .HeaderText = headerText
            .Width = width
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .DefaultCellStyle.Alignment = alignment
        End With
        Return column
    End Function
#End Region

#Region "Button Click Events"
    ''' <summary>
    ''' Lists Common_Address rows of record type '5' for the selected city and province. The city
    ''' prefix from GetCityAndFSA has "and" removed, so it can be joined back in with a single " and
    ''' " as a leading WHERE condition. Quote characters in the municipality name are doubled so it
    ''' stays inside its double-quoted literal.
    ''' </summary>
    Private Sub CmdListGD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListGD.Click
        Dim strCityPrefix As String = String.Empty
        Dim strCityCode As String = String.Empty
        Dim strMun As String = String.Empty
        If Not lstCity.SelectedItem Is Nothing Then
            strMun = lstCity.SelectedItem.ToString
            GetCityAndFSA(strMun, strCityCode, strCityPrefix)
            strCityPrefix = Replace(strCityPrefix, "and", "")
        End If
        ' "And" here evaluates both sides. A city and a province must both be selected, or the
        ' message box is shown instead of running a query.
        If lstCity.SelectedIndex >= 0 And cmbProvince.SelectedIndex >= 0 Then
            If Trim(strCityPrefix) <> "" Then
                LoadGrid("SELECT * FROM Common_Address WHERE " & strCityPrefix & " and MunicipalityName = """ & strMun.Replace("""", """""") & """ and RecordType='5' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "'", "")
            Else
                LoadGrid("SELECT * FROM Common_Address WHERE MunicipalityName = """ & strMun.Replace("""", """""") & """ and RecordType='5' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "'", "")
            End If
        Else
            MsgBox(Lt("No city or province selected"), MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Same query shape as the general-delivery handler, but filtered on RecordType='3'.
    ''' </summary>
    Private Sub CmdListPOBoxes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListPOBoxes.Click
        Dim strCityPrefix As String = String.Empty
        Dim strCityCode As String = String.Empty
        Dim strMun As String = String.Empty
        If Not lstCity.SelectedItem Is Nothing Then
            strMun = lstCity.SelectedItem.ToString
            GetCityAndFSA(strMun, strCityCode, strCityPrefix)
            strCityPrefix = Replace(strCityPrefix, "and", "")
        End If
        If lstCity.SelectedIndex >= 0 And cmbProvince.SelectedIndex >= 0 Then
            If Trim(strCityPrefix) <> "" Then
                LoadGrid("SELECT * FROM Common_Address WHERE " & strCityPrefix & " and MunicipalityName = """ & strMun.Replace("""", """""") & """ and RecordType='3' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "'", "")
            Else
                LoadGrid("SELECT * FROM Common_Address WHERE MunicipalityName = """ & strMun.Replace("""", """""") & """ and RecordType='3' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "'", "")
            End If
        Else
            MsgBox(Lt("No city or province selected"), MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Same query shape again, filtered on RecordType='4'.
    ''' </summary>
    Private Sub CmdListRoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListRoute.Click
        Dim strMun As String = String.Empty
        Dim strCityCode As String = String.Empty
        Dim strCityPrefix As String = String.Empty
        If Not lstCity.SelectedItem Is Nothing Then
            strMun = lstCity.SelectedItem.ToString
            GetCityAndFSA(strMun, strCityCode, strCityPrefix)
            strCityPrefix = Replace(strCityPrefix, "and", "")
        End If
        If lstCity.SelectedIndex >= 0 And cmbProvince.SelectedIndex >= 0 Then
            If Trim(strCityPrefix) <> "" Then
                LoadGrid("SELECT * FROM Common_Address WHERE " & strCityPrefix & " and MunicipalityName = """ & strMun.Replace("""", """""") & """ and RecordType='4' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "'", "")
            Else
                LoadGrid("SELECT * FROM Common_Address WHERE MunicipalityName = """ & strMun.Replace("""", """""") & """ and RecordType='4' and ProvinceCode='" & GetProvinceSymbolFromCmb(cmbProvince) & "'", "")
            End If
        Else
            MsgBox(Lt("No city or province selected"), MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Looks up every Common_Address row for the street in the second column of the first selected
    ''' ListView1 item, ordered by streetName. Only a street selection is checked. With no city
    ''' selected, strMun stays empty and the query matches MunicipalityName = "".
    ''' </summary>
    Public Sub CmdLookupAlts_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLookupAlts.Click
        Dim strMun As String = String.Empty
        Dim strCityCode As String = String.Empty
        Dim strCityPrefix As String = String.Empty
        If Not lstCity.SelectedItem Is Nothing Then
            strMun = lstCity.SelectedItem.ToString
            GetCityAndFSA(strMun, strCityCode, strCityPrefix)
            strCityPrefix = Replace(strCityPrefix, "and", "")
        End If
        If ListView1.SelectedItems.Count <> 0 Then
            If Trim(strCityPrefix) <> "" Then
                LoadGrid("SELECT * FROM Common_Address WHERE " & strCityPrefix & " and MunicipalityName = """ & strMun.Replace("""", """""") & """ And streetName = """ & ListView1.SelectedItems.Item(0).SubItems(1).Text.Replace("""", """""") & """ Order By streetName ", "")
            Else
                ' Here strCityPrefix is blank or whitespace, so inserting it adds at most spaces
                ' before MunicipalityName.
                LoadGrid("SELECT * FROM Common_Address WHERE " & strCityPrefix & " MunicipalityName = """ & strMun.Replace("""", """""") & """ And streetName = """ & ListView1.SelectedItems.Item(0).SubItems(1).Text.Replace("""", """""") & """ Order By streetName ", "")
            End If
        Else
            MsgBox(Lt("No street selected"), MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Sends the second-column text of the first selected ListView2 item to caPCAD.PCLookup,
    ''' together with the import file's correction options, the data path and the correction
    ''' database path for the mailing date. The result is shown with no filter text, so every
    ''' returned record gets a row.
    ''' </summary>
    Public Sub CmdLookupLVR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLookupLVR.Click
        Dim strPCLookup As String
        If ListView2.SelectedItems.Count <> 0 Then
            strPCLookup = caPCAD.PCLookup(ImpFile.postalCACorrectionOptions, ListView2.SelectedItems.Item(0).SubItems(1).Text, GetDataPath(), GetAddCorrectDBPath(ImpFile.mailingDate, True))
            LoadGridPCLookup(strPCLookup)
        Else
            MsgBox(Lt("No LVR selected"), MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub
    Private Sub CmdLookupPostalCode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLookupPostalCode.Click
        DoPCLookup()
    End Sub
#End Region

    ''' <summary>
    ''' Looks up the trimmed text of txtPC the same way as the LVR lookup, also unfiltered, then
    ''' calls ChangeFonts after the grid is loaded.
    ''' </summary>
    Private Sub DoPCLookup()
        Dim strPCLookup As String = caPCAD.PCLookup(ImpFile.postalCACorrectionOptions, txtPC.Text.Trim, GetDataPath(), GetAddCorrectDBPath(ImpFile.mailingDate, True))
        LoadGridPCLookup(strPCLookup)
        ChangeFonts((1), False, False, False, False)
    End Sub

End Class
