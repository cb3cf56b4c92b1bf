' Builds a plain-text address analysis report for the loaded job from sections the user picks,
' then hands the text to the graphic-analysis form for display. The load handler fills
' lstSelectFrom with available sections and lstInReport with chosen ones according to
' ImpFile.currentCountryMode; the add, remove and clear buttons move entries between the two
' lists, and "Custom" enters only through the custom item dialog. GenerateReport walks lstInReport
' in order, matches each entry's text to a section builder and concatenates the results; each
' builder runs an aggregate query on the addlist table through ImpFile.DbTemp and writes one line
' per result row. The detailed sections depend on provArray, which the load handler fills first,
' and the custom section depends on customOptions set by the custom buttons. Option Compare Text
' makes the =, <> and Select Case string tests here case-insensitive, while the .Equals tests in
' GenerateReport stay case-sensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ADODB

''' <summary>
''' Form holding the section-selection lists, the stored custom item and the query-and-format code
''' behind every report section.
''' </summary>
Friend Class FormGenerateGAReport2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The REPORT_* captions are translated once, when the form is created; the load handler adds
    ''' these exact strings and GenerateReport compares against them, so both sides see the same
    ''' text.
    ''' </summary>
    Private REPORT_ZIP_BY_ZIP As String = Lt("Zip, ordered by zip")
    Private REPORT_ZIP_BY_COUNT As String = Lt("Zip, ordered by count")
    Private REPORT_STATE_ALPHA As String = Lt("State, ordered alphabetically")
    Private REPORT_STATE_BY_COUNT As String = Lt("State, ordered by count")
    ''' <summary>
    ''' Declared with upper bounds 18 and 2; SetProvArray fills column 0 with a region caption and
    ''' column 1 with the first postal-code letter for that region, and the detailed reports loop
    ''' over dimension 0 using GetLength.
    ''' </summary>
    Private provArray(18, 2) As String
    ''' <summary>
    ''' Filled by the custom item and edit buttons and read by the generate button; it stays Nothing
    ''' until the custom dialog has been used.
    ''' </summary>
    Private customOptions As CustomItem

    ''' <summary>
    ''' Moves every selected entry from lstSelectFrom to lstInReport, keeping their order.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim i As Short
        i = 0

        ' The index advances only when the current entry is left in place, because RemoveAt shifts
        ' later entries down by one. With entries 0 and 1 both selected, entry 0 is moved, the old
        ' entry 1 becomes entry 0, and it is tested again at the same index.
        Do While i < Me.lstSelectFrom.Items.Count
            If Me.lstSelectFrom.GetSelected(i) = True Then
                Me.lstInReport.Items.Add(Me.lstSelectFrom.Items(i))
                Me.lstSelectFrom.Items.RemoveAt(i)
            Else
                i = i + 1
            End If
        Loop

        ' Generate is enabled only once something is in the report; the clear handler disables it
        ' again.
        If lstInReport.Items.Count > 0 Then cmdGenerate.Enabled = True

    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub CmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click
        ' Every listed item except "Custom" is moved back to the selection list before the report
        ' list is emptied. A cleared "Custom" entry re-enables the add button instead.
        For i As Short = 0 To lstInReport.Items.Count - 1
            ' The <> here uses Option Compare Text, so any casing of "Custom" is treated as the
            ' custom entry and is not returned to lstSelectFrom, which never offers it.
            If lstInReport.Items.Item(i) <> "Custom" Then
                lstSelectFrom.Items.Add(lstInReport.Items.Item(i))
            Else
                ' Because the custom entry is being removed, the add button becomes usable again
                ' and editing is turned off, mirroring the state before the custom item was added.
                cmdCustomItem.Enabled = True
                cmdEditCustomItem.Enabled = False
            End If
        Next

        Me.lstInReport.Items.Clear()
        cmdGenerate.Enabled = False
    End Sub

    Private Sub CmdCustomItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCustomItem.Click
        ' An empty reportSQL in the returned item is taken to mean no custom query was given, so
        ' nothing is added and the buttons keep their state.
        customOptions = GetFormCustomReportItem().CreateCustomItem(CType(Me, Form))
        If customOptions.reportSQL <> "" Then
            lstInReport.Items.Add("Custom")
            ' Disabling the add button keeps lstInReport to a single "Custom" entry, so
            ' GenerateReport runs at most one custom section.
            cmdCustomItem.Enabled = False
            cmdEditCustomItem.Enabled = True
            cmdGenerate.Enabled = True
        End If
    End Sub

    Private Sub CmdEditCustomItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditCustomItem.Click
        ' Only replaces the stored options; the "Custom" list entry and the button states are left
        ' as they are.
        customOptions = GetFormCustomReportItem().CreateCustomItem(CType(Me, Form))
    End Sub

    Private Sub CmdGenerate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGenerate.Click
        ' Passes the form's stored customOptions, so the custom section uses whatever the last
        ' custom or edit dialog returned.
        Dim reportText As String = GenerateReport(customOptions)
        GetFormGraphicAnalysis().ShowReport(CType(Me, Form), reportText)
    End Sub

    ''' <summary>
    ''' Returns the concatenated text of every section listed in lstInReport, in list order. Entries
    ''' that match no branch add nothing. Also called by GetJwizReportString with a fresh CustomItem
    ''' instead of the stored one.
    ''' </summary>
    Public Function GenerateReport(ByRef customOptions As CustomItem) As String
        GenerateReport = ""
        Dim myReports As String
        Dim reportText As String = ""
        Dim x As Short

        Cursor.Current = Cursors.WaitCursor

        ' With no job loaded there is nothing to query, so the user is told, Setup_Before_Job is
        ' run, the cursor is restored and the function leaves with the empty string assigned at
        ' its start.
        If Not ImpFile.jobLoaded Then
            GetFormGraphicAnalysis().txtData.Text = Lt("No Database")
            Beep()
            MsgBox(Lt("No Job Loaded To Anaylsis!"), MsgBoxStyle.Exclamation, Lt("No Files Opened"))
            Setup_Before_Job()
            Cursor.Current = Cursors.Default
            Exit Function
        End If

        For x = 0 To lstInReport.Items.Count - 1

            ' Each branch accepts either the untranslated caption or its translation, because the
            ' load handler adds some captions through Lt and others as plain text, and .Equals
            ' compares the exact characters.
            If lstInReport.Items(x).Equals("Provinces, ordered by count") Or lstInReport.Items(x).Equals(Lt("Provinces, ordered by count")) Then
                ' The province and state sections pass their heading as the title, which each
                ' builder places before the word Breakdown.
                reportText = reportText & GenerateProvinceReport(True, Le("Province"))

            ElseIf lstInReport.Items(x).Equals("Provinces, ordered alphabetically") Or lstInReport.Items(x).Equals(Lt("Provinces, ordered alphabetically")) Then
                reportText = reportText & GenerateProvinceReport(False, Le("Province"))

            ElseIf lstInReport.Items(x).Equals("Cities, ordered by count") Or lstInReport.Items(x).Equals(Lt(Lt("Cities, ordered by count"))) Then
                reportText = reportText & GenerateCityReport(True)

            ElseIf lstInReport.Items(x).Equals("Cities, ordered alphabetically") Or lstInReport.Items(x).Equals(Lt("Cities, ordered alphabetically")) Then
                reportText = reportText & GenerateCityReport(False)

            ElseIf lstInReport.Items(x).Equals("Address Type, ordered by count") Or lstInReport.Items(x).Equals(Lt("Address Type, ordered by count")) Then
                reportText = reportText & GenerateAddTypeReport()

            ElseIf lstInReport.Items(x).Equals("FSAs, ordered by count") Or lstInReport.Items(x).Equals(Lt("FSAs, ordered by count")) Then
                reportText = reportText & GenerateFSAReport(True)

            ElseIf lstInReport.Items(x).Equals("FSAs, alphanumeric order") Or lstInReport.Items(x).Equals(Lt("FSAs, alphanumeric order")) Then
                reportText = reportText & GenerateFSAReport(False)

            ElseIf lstInReport.Items(x).Equals("1st letter of PC, ordered by count") Or lstInReport.Items(x).Equals(Lt("1st letter of PC, ordered by count")) Then
                reportText = reportText & GenerateFirstLetterReport(True)

            ElseIf lstInReport.Items(x).Equals("1st letter of PC, alphanumeric order") Or lstInReport.Items(x).Equals(Lt("1st letter of PC, alphanumeric order")) Then
                reportText = reportText & GenerateFirstLetterReport(False)

            ElseIf lstInReport.Items(x).Equals(DETAILED_VALID_REPORT) Or lstInReport.Items(x).Equals(Lt(DETAILED_VALID_REPORT)) Then
                reportText = reportText & GenerateDetailValidReport()

            ElseIf lstInReport.Items(x).Equals(DETAILED_ADDRESS_TYPE_REPORT) Or lstInReport.Items(x).Equals(Lt(DETAILED_ADDRESS_TYPE_REPORT)) Then
                reportText = reportText & GenerateDetailAddressTypeReport()

            ElseIf lstInReport.Items(x).Equals("Custom") Or lstInReport.Items(x).Equals(Lt("Custom")) Then
                ' The customOptions argument is passed on, not the form field, so callers decide
                ' which custom item is used.
                reportText = reportText & GenerateCustomSQLReport(customOptions)

            ElseIf lstInReport.Items(x).Equals(REPORT_STATE_ALPHA) Or lstInReport.Items(x).Equals(Lt(REPORT_STATE_ALPHA)) Then
                reportText = reportText & GenerateStateReport(False, "State")

            ElseIf lstInReport.Items(x).Equals(REPORT_STATE_BY_COUNT) Or lstInReport.Items(x).Equals(Lt(REPORT_STATE_BY_COUNT)) Then
                reportText = reportText & GenerateStateReport(True, "State")

            ElseIf lstInReport.Items(x).Equals(REPORT_ZIP_BY_ZIP) Or lstInReport.Items(x).Equals(Lt(REPORT_ZIP_BY_ZIP)) Then
                reportText = reportText & GenerateZipReport(False, "Zipcode")

            ElseIf lstInReport.Items(x).Equals(REPORT_ZIP_BY_COUNT) Or lstInReport.Items(x).Equals(Lt(REPORT_ZIP_BY_COUNT)) Then
                reportText = reportText & GenerateZipReport(True, "Zipcode")

            End If

        Next x

        ' The wait cursor set at the start is reset only on this path and on the no-job exit; a
        ' failing section query leaves it unchanged.
        Cursor.Current = Cursors.Default

        myReports = reportText

        Return myReports

    End Function

    ''' <summary>
    ''' Lists each distinct pc value with its row count, either by count descending or by pc value;
    ''' output is a heading line, a blank line, then one "value&lt;TAB&gt;count" line per group.
    ''' </summary>
    Private Function GeneratePCReport(ByRef orderByCount As Boolean, ByRef title As String) As String

        Dim reportText As String = ""
        Dim rs As Recordset = Nothing

        ' Heading format shared by the tally builders: newline, a space, the title, the translated
        ' word Breakdown, then an empty line.
        reportText = reportText & Environment.NewLine & " " & title & " " & Lt("Breakdown") & Environment.NewLine
        reportText = reportText & Environment.NewLine

        If orderByCount Then
            ' "order by 2" sorts on the second select column, the count, so the most frequent
            ' values come first.
            rs = ImpFile.DbTemp.OpenRecordSet("select pc, count(pc) from addlist group by pc order by 2 desc")
        Else
            rs = ImpFile.DbTemp.OpenRecordSet("select pc, count(pc) from addlist group by pc order by pc")
        End If

        ' The EOF check guards MoveFirst, which would fail on an empty recordset; an empty result
        ' still yields the heading.
        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF

            reportText = reportText & FVADODB(rs.Fields(0)) & vbTab & FVADODB(rs.Fields(1)) & Environment.NewLine
            rs.MoveNext()
        Loop

        rs.Close()

        Return reportText

    End Function

    ''' <summary>
    ''' Tallies addresses by the first five characters of zip, so "12345-6789" and "12345" fall into
    ''' the same group "12345". Same layout and ordering choice as the other tally builders.
    ''' </summary>
    Private Function GenerateZipReport(ByRef orderByCount As Boolean, ByRef title As String) As String


        Dim reportText As String = ""
        Dim rs As Recordset = Nothing

        reportText = reportText & Environment.NewLine & " " & title & " " & Lt("Breakdown") & Environment.NewLine
        reportText = reportText & Environment.NewLine

        If orderByCount Then
            rs = ImpFile.DbTemp.OpenRecordSet("select left(zip,5) as tzip, count(zip) from addlist group by left(zip,5) order by 2 desc")
        Else
            rs = ImpFile.DbTemp.OpenRecordSet("select left(zip,5) as tzip, count(zip) from addlist group by left(zip,5) order by left(zip,5)")
        End If

        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF

            reportText = reportText & FVADODB(rs.Fields(0)) & vbTab & FVADODB(rs.Fields(1)) & Environment.NewLine
            rs.MoveNext()
        Loop

        rs.Close()

        Return reportText

    End Function

    ''' <summary>
    ''' Tallies by the first two characters of prov, ordered by count descending or alphabetically
    ''' by those two characters.
    ''' </summary>
    Private Function GenerateProvinceReport(ByRef orderByCount As Boolean, ByRef title As String) As String
        Dim reportText As String = ""
        Dim rs As Recordset = Nothing

        reportText = reportText & Environment.NewLine & " " & title & " " & Lt("Breakdown") & Environment.NewLine
        reportText = reportText & Environment.NewLine

        If orderByCount Then
            rs = ImpFile.DbTemp.OpenRecordSet("select left(prov,2) as tprov, count(tprov) from addlist group by left(prov,2) order by 2 desc")
        Else
            rs = ImpFile.DbTemp.OpenRecordSet("select left(prov,2) as tprov, count(tprov) from addlist group by left(prov,2) order by left(prov,2)")
        End If

        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF

            reportText = reportText & FVADODB(rs.Fields(0)) & vbTab & FVADODB(rs.Fields(1)) & Environment.NewLine
            rs.MoveNext()

        Loop

        rs.Close()

        Return reportText

    End Function

    ''' <summary>
    ''' Same tally as the province builder but over the first two characters of state; the caller
    ''' passes the heading "State".
    ''' </summary>
    Private Function GenerateStateReport(ByRef orderByCount As Boolean, ByRef title As String) As String

        Dim reportText As String = ""
        Dim rs As Recordset = Nothing

        reportText = reportText & Environment.NewLine & " " & title & " " & Lt("Breakdown") & Environment.NewLine
        reportText = reportText & Environment.NewLine

        If orderByCount Then
            rs = ImpFile.DbTemp.OpenRecordSet("select left(state,2) as tstate, count(tstate) from addlist group by left(state,2) order by 2 desc")
        Else
            rs = ImpFile.DbTemp.OpenRecordSet("select left(state,2) as tstate, count(tstate) from addlist group by left(state,2) order by left(state,2)")
        End If

        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF

            reportText = reportText & FVADODB(rs.Fields(0)) & vbTab & FVADODB(rs.Fields(1)) & Environment.NewLine
            rs.MoveNext()
        Loop

        rs.Close()

        Return reportText

    End Function

    ''' <summary>
    ''' Counts only rows whose valid flag is 'V' or 'C' per addType, largest first, and turns each
    ''' code into a readable name using the code set of the current country mode.
    ''' </summary>
    Private Function GenerateAddTypeReport() As String
        Dim reportText As String = ""
        Dim addTypeDescription As String = ""
        Dim rs As Recordset = Nothing

        reportText = reportText & Environment.NewLine & Environment.NewLine & " " & Lt("Address Type Breakdown (Valid and Corrected Addresses)") & Environment.NewLine
        reportText = reportText & Environment.NewLine

        rs = ImpFile.DbTemp.OpenRecordSet("select addType, count(*) from addlist where valid = 'V' or Valid = 'C' group by addType order by 2 desc")
        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF

            addTypeDescription = ""

            ' The CA_DB and US_DB code sets differ, e.g. "G" means Government in CA_DB mode but
            ' General Delivery in US_DB mode. Codes outside the set become the translated Unknown.
            If ImpFile.currentCountryMode = "CA_DB" Then
                Select Case FVADODB(rs.Fields("addtype"))
                    Case "A"
                        addTypeDescription = "Apartment"
                    Case "D"
                        addTypeDescription = "General Delivery"
                    Case "G"
                        addTypeDescription = "Government"
                    Case "L"
                        addTypeDescription = "LVR"
                    Case "N"
                        addTypeDescription = "Residence"
                    Case "P"
                        addTypeDescription = "P.O. Box"
                    Case "R"
                        addTypeDescription = "Rural Route"
                    Case Else
                        addTypeDescription = Lt("Unknown")
                End Select
            ElseIf ImpFile.currentCountryMode = "US_DB" Then
                Select Case FVADODB(rs.Fields("addtype"))
                    Case "H"
                        addTypeDescription = "Highrise"
                    Case "G"
                        addTypeDescription = "General Delivery"
                    Case "S"
                        addTypeDescription = "Street"
                    Case "P"
                        addTypeDescription = "P.O. Box"
                    Case "R"
                        addTypeDescription = "Rural Route"
                    Case "F"
                        addTypeDescription = "Firm/Building"
                    Case Else
                        addTypeDescription = Lt("Unknown")
                End Select
            End If

            ' In any other country mode no description is set, so the row is skipped; the cursor
            ' is advanced on both branches so the loop always ends.
            If addTypeDescription <> "" Then
                reportText = reportText & addTypeDescription & vbTab & FVADODB(rs.Fields(1)) & Environment.NewLine

                rs.MoveNext()
            Else
                rs.MoveNext()
            End If

        Loop

        rs.Close()

        Return reportText

    End Function

    ''' <summary>
    ''' Tallies by the first three characters of pc, so "K1A 0B1" counts under "K1A", and prints the
    ''' groups as "K1A = 12" cells, several per line.
    ''' </summary>
    Private Function GenerateFSAReport(ByRef orderByCount As Boolean) As String
        Dim reportText As String
        Dim rs As Recordset = Nothing
        Dim x As Short

        reportText = Environment.NewLine & Environment.NewLine & " " & Lt("FSA Breakdown") & Environment.NewLine & Environment.NewLine

        If orderByCount Then
            rs = ImpFile.DbTemp.OpenRecordSet("select left(pc,3) as tpc, count(tpc) from addlist group by left(pc,3) order by 2 desc")
        Else
            rs = ImpFile.DbTemp.OpenRecordSet("select left(pc,3) as tpc, count(tpc) from addlist group by left(pc,3) order by left(pc,3)")
        End If

        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF

            ' Each pass of the outer loop writes one line of up to six cells, each passed through
            ' SpacePad with width 15. Fourteen groups give lines of 6, 6 and 2 cells; the inner
            ' EOF test stops early on the last line.
            For x = 1 To 6

                ' report as X = Y

                If Not rs.EOF Then

                    reportText = reportText & SpacePad(FVADODB(rs.Fields(0)) & " = " & FVADODB(rs.Fields(1)), 15)

                    rs.MoveNext()

                End If

            Next

            reportText = reportText & Environment.NewLine

        Loop

        rs.Close()

        Return reportText

    End Function

    ''' <summary>
    ''' Tallies rows per city, by count descending or by city name, with each name passed through
    ''' SpaceFix at width 40 before the count.
    ''' </summary>
    Private Function GenerateCityReport(ByRef orderByCount As Boolean) As String

        Dim reportText As String = ""
        Dim cityStr As String
        Dim rs As Recordset = Nothing

        reportText = reportText & Environment.NewLine & Environment.NewLine & " " & Lt("City Breakdown") & Environment.NewLine
        reportText = reportText & Environment.NewLine

        If orderByCount Then
            rs = ImpFile.DbTemp.OpenRecordSet("select city, count(city) from addlist group by city order by 2 desc")
        Else
            rs = ImpFile.DbTemp.OpenRecordSet("select city, count(city) from addlist group by city order by city")
        End If

        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF

            ' Rows with no city group together under a null value, shown as "<EMPTY>" so the line
            ' still has a label.
            If IsDBNull(rs.Fields(0).Value) Then
                cityStr = "<EMPTY>"
            Else
                cityStr = rs.Fields(0).Value
            End If

            reportText = reportText & SpaceFix(cityStr, 40) & TestNull(FVADODB(rs.Fields(1))) & Environment.NewLine
            rs.MoveNext()
        Loop

        rs.Close()

        Return reportText

    End Function
    ''' <summary>
    ''' Removes every selected entry from lstInReport, returning normal entries to lstSelectFrom and
    ''' resetting the custom buttons when "Custom" is removed. Uses the same index-holding loop as
    ''' the add handler because RemoveAt shifts later entries down.
    ''' </summary>
    Private Sub CmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemove.Click
        Dim i As Short
        i = 0

        Do While i < Me.lstInReport.Items.Count
            If Me.lstInReport.GetSelected(i) = True Then
                If lstInReport.Items(i) <> "Custom" Then
                    Me.lstSelectFrom.Items.Add(Me.lstInReport.Items(i))
                Else
                    cmdCustomItem.Enabled = True
                    cmdEditCustomItem.Enabled = False
                End If
                Me.lstInReport.Items.RemoveAt(i)
            Else
                i = i + 1
            End If
        Loop

    End Sub

    ''' <summary>
    ''' provArray is filled before the lists, and both lists are emptied first so reloading the form
    ''' does not duplicate entries.
    ''' </summary>
    Private Sub FormGenerateGAReport2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetProvArray()
        Me.lstSelectFrom.Items.Clear()
        Me.lstInReport.Items.Clear()

        Select Case ImpFile.currentCountryMode
            ' In CA_DB mode the two detailed reports start already chosen, and the province, FSA
            ' and first-letter sections are offered; in US_DB mode zip and state sections are
            ' offered instead.
            Case "CA_DB"
                lstInReport.Items.Add(DETAILED_VALID_REPORT)
                lstInReport.Items.Add(DETAILED_ADDRESS_TYPE_REPORT)
                lstSelectFrom.Items.Add(Lt("Provinces, ordered by count"))
                lstSelectFrom.Items.Add(Lt("Provinces, ordered alphabetically"))
                lstSelectFrom.Items.Add(Lt("FSAs, ordered by count"))
                lstSelectFrom.Items.Add(Lt("FSAs, alphanumeric order"))
                lstSelectFrom.Items.Add(Lt("1st letter of PC, ordered by count"))
                lstSelectFrom.Items.Add(Lt("1st letter of PC, alphanumeric order"))
            Case "US_DB"
                lstSelectFrom.Items.Add(REPORT_ZIP_BY_ZIP)
                lstSelectFrom.Items.Add(REPORT_ZIP_BY_COUNT)
                lstSelectFrom.Items.Add(REPORT_STATE_ALPHA)
                lstSelectFrom.Items.Add(REPORT_STATE_BY_COUNT)
        End Select
        ' The city and address-type sections are added for every mode as untranslated text, which
        ' is why GenerateReport also checks the raw captions.
        lstSelectFrom.Items.Add("Cities, ordered by count")
        lstSelectFrom.Items.Add("Cities, ordered alphabetically")
        lstSelectFrom.Items.Add("Address Type, ordered by count")

    End Sub

    ''' <summary>
    ''' Builds the report from whatever lstInReport currently holds, using a new CustomItem in place
    ''' of the one stored on the form.
    ''' </summary>
    Public Function GetJwizReportString() As String
        Dim customOptions As New CustomItem
        Return GenerateReport(customOptions)
    End Function

    ''' <summary>
    ''' Tallies by the first character of pc ("K1A 0B1" counts under "K"), with a heading line,
    ''' blank line and "letter&lt;TAB&gt;count" rows.
    ''' </summary>
    Private Function GenerateFirstLetterReport(ByRef orderByCount As Boolean) As String

        Dim reportText As String = ""
        Dim rs As Recordset = Nothing

        reportText = reportText & Environment.NewLine & Environment.NewLine & " " & Lt("First Letter of Postal / ZIP") & " " & Environment.NewLine & Environment.NewLine

        If orderByCount Then
            rs = ImpFile.DbTemp.OpenRecordSet("select left(pc,1) as tpc, count(tpc) from addlist group by left(pc,1) order by 2 desc")
        Else
            rs = ImpFile.DbTemp.OpenRecordSet("select left(pc,1) as tpc, count(tpc) from addlist group by left(pc,1) order by left(pc,1)")
        End If

        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF

            reportText = reportText & FVADODB(rs.Fields(0)) & vbTab & FVADODB(rs.Fields(1)) & Environment.NewLine
            rs.MoveNext()

        Loop

        rs.Close()

        Return reportText

    End Function

    ''' <summary>
    ''' Returns arg unchanged unless IsDBNull reports it as a database null, in which case an empty
    ''' string is returned; used on city counts.
    ''' </summary>
    Public Function TestNull(ByRef arg As String) As String
        If IsDBNull(arg) Then
            Return ""
        Else
            Return arg
        End If
    End Function

    ''' <summary>
    ''' Builds a table with one line per provArray region showing pieces, valid, corrected and
    ''' uncorrectable counts and percentages, then an OTHER line, then totals for all, urban and
    ''' rural addresses. Regions with no counted rows produce no line, because DetailQuery returns
    ''' empty text for them.
    ''' </summary>
    Private Function GenerateDetailValidReport() As String
        Dim reportText As String
        Dim abbrev As String
        Dim provBreak As String
        Dim x As Short
        Dim LINE_BREAK_LENGTH As Short

        LINE_BREAK_LENGTH = 110

        reportText = Environment.NewLine & Environment.NewLine & " " & Lt("Detailed Validation Report") & " " & Environment.NewLine & Environment.NewLine
        ' The header widths (35, 9, 9, 10, 14, 9, 9) match the widths DetailQuery uses for its
        ' values, so the columns line up under the 110-character rule.
        reportText = reportText & SpacePad(Le("PROVINCE"), 35) & RightJustify("PIECES", 9) & RightJustify("VALID", 9) & RightJustify("CORRECTED", 10) & RightJustify("UNCORRECTABLE", 14) & RightJustify("%VALID", 9) & RightJustify("%INVALID", 9) & Environment.NewLine
        reportText = reportText & New String("-"c, LINE_BREAK_LENGTH) & Environment.NewLine

        For x = 0 To provArray.GetLength(0) - 1
            provBreak = provArray(x, 0)
            abbrev = provArray(x, 1)

            ' Each region is selected by the first letter of pc, so a postal code starting "K" is
            ' counted under the region whose provArray row holds "K".
            reportText = reportText & DetailQuery("select valid, count(*) from addlist where left(pc,1) = '" & abbrev & "' group by VALID ", provBreak)
        Next

        abbrev = ""
        For x = 0 To provArray.GetLength(0) - 1

            ' Builds the quoted, comma-separated letter list for the NOT IN clause, e.g.
            ' "'A','B','C'"; the comma is left off after the last row.
            abbrev = abbrev & "'" & provArray(x, 1) & "'"
            If x <> provArray.GetLength(0) - 1 Then abbrev = abbrev & ","
        Next

        provBreak = "OTHER"

        ' left(pc,1) is null when pc is null, and NOT IN then matches nothing, so "OR PC IS NULL"
        ' is needed to put codeless addresses into OTHER.
        reportText = reportText & DetailQuery("select valid, count(*) from addlist where left(pc,1) NOT IN (" & abbrev & ") OR PC IS NULL group by VALID ", provBreak)

        reportText = reportText & New String("-"c, LINE_BREAK_LENGTH) & Environment.NewLine
        reportText = reportText & DetailQuery("SELECT VALID, COUNT(*) FROM ADDLIST GROUP BY VALID ", Lt("TOTAL ADDRESSES"))
        ' ADDTYPE <> 'R' is not true for a null ADDTYPE, so nulls are added explicitly; the urban
        ' and rural lines together then cover the same rows as the total line.
        reportText = reportText & DetailQuery("SELECT VALID, COUNT(*) FROM ADDLIST WHERE ADDTYPE <> 'R' OR ADDTYPE IS NULL GROUP BY VALID", Lt("TOTAL URBAN ADDRESSES"))
        reportText = reportText & DetailQuery("SELECT VALID, COUNT(*) FROM ADDLIST WHERE ADDTYPE = 'R' GROUP BY VALID", Lt("TOTAL RURAL ADDRESSES"))
        reportText = reportText & New String("-"c, LINE_BREAK_LENGTH) & Environment.NewLine

        Return reportText
    End Function

    ''' <summary>
    ''' Each row pairs a translated region caption with the postal-code first letter used to select
    ''' that region's rows in the detailed reports; must run before either detailed report is built.
    ''' </summary>
    Private Sub SetProvArray()
        provArray(0, 0) = Lt("NEWFOUNDLAND")
        provArray(0, 1) = "A"
        provArray(1, 0) = Lt("NOVA SCOTIA")
        provArray(1, 1) = "B"
        provArray(2, 0) = Lt("PRINCE EDWARD ISLAND")
        provArray(2, 1) = "C"
        provArray(3, 0) = Lt("NEW BRUNSWICK")
        provArray(3, 1) = "E"
        provArray(4, 0) = Lt("QUEBEC EAST")
        provArray(4, 1) = "G"
        provArray(5, 0) = Lt("MONTREAL METROPOLITAN")
        provArray(5, 1) = "H"
        provArray(6, 0) = Lt("QUEBEC WEST")
        provArray(6, 1) = "J"
        provArray(7, 0) = Lt("EASTERN ONTARIO")
        provArray(7, 1) = "K"
        provArray(8, 0) = Lt("CENTRAL ONTARIO")
        provArray(8, 1) = "L"
        provArray(9, 0) = Lt("TORONTO METROPOLITAN")
        provArray(9, 1) = "M"
        provArray(10, 0) = Lt("SOUTHWESTERN ONTARIO")
        provArray(10, 1) = "N"
        provArray(11, 0) = Lt("NORTHERN ONTARIO")
        provArray(11, 1) = "P"
        provArray(12, 0) = Lt("MANITOBA")
        provArray(12, 1) = "R"
        provArray(13, 0) = Lt("SASKATCHEWAN")
        provArray(13, 1) = "S"
        provArray(14, 0) = Lt("ALBERTA")
        provArray(14, 1) = "T"
        provArray(15, 0) = Lt("BRITISH COLUMBIA")
        provArray(15, 1) = "V"
        provArray(16, 0) = Lt("NORTHWEST TERRITORIES / NUNAVUT")
        provArray(16, 1) = "X"
        provArray(17, 0) = Lt("YUKON TERRITORIES")
        provArray(17, 1) = "Y"
    End Sub

    ''' <summary>
    ''' Runs a query returning (valid flag, count) pairs and formats one table row under the given
    ''' title. Flags "C", "V" and "U" are kept; any other flag, including null, is not counted in
    ''' the row or its total.
    ''' </summary>
    Private Function DetailQuery(ByRef SQLstring As String, ByRef title As String) As String
        Dim reportText As String = ""
        Dim rs As Recordset
        Dim valid As Double = 0
        Dim corrected As Double = 0
        Dim uncorrectable As Double = 0
        Dim all As Double = 0

        rs = ImpFile.DbTemp.OpenRecordSet(SQLstring)
        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF
            ' Select Case follows Option Compare Text, so lower-case "c", "v" and "u" flags are
            ' counted as well.
            Select Case FVADODB(rs.Fields(0))
                Case "C"
                    corrected = FVADODB(rs.Fields(1))
                Case "V"
                    valid = FVADODB(rs.Fields(1))
                Case "U"
                    uncorrectable = FVADODB(rs.Fields(1))
            End Select

            rs.MoveNext()
        Loop

        rs.Close()
        rs = Nothing

        ' The pieces total is just the sum of the three kept flags, not every row the query
        ' returned.
        all = valid + corrected + uncorrectable

        ' A zero total gives an empty string, which both avoids dividing by zero and leaves
        ' regions without addresses out of the table.
        If all > 0 Then

            ' Corrected addresses count as valid in the percentage. With valid 80, corrected 10
            ' and uncorrectable 10, all is 100, %VALID is (80+10)/100*100 = 90.0 and %INVALID is
            ' 10/100*100 = 10.0. Each percentage is right-justified in 8 columns plus "%" to fill
            ' the 9-wide header column.
            reportText = SpacePad(title, 35) & RightJustify(all, 9) & RightJustify(valid, 9) & RightJustify(corrected, 10) & RightJustify(uncorrectable, 14) & RightJustify(oneDecimal((valid + corrected) / all * 100), 8) & "%" & RightJustify(oneDecimal(uncorrectable / all * 100), 8) & "%" & Environment.NewLine


        Else
            reportText = ""
        End If

        Return reportText
    End Function

    ''' <summary>
    ''' Same layout as the detailed validation report, but the columns count address types per
    ''' region, followed by OTHER and a total line under a 100-character rule.
    ''' </summary>
    Private Function GenerateDetailAddressTypeReport() As String
        Dim reportText As String
        Dim abbrev As String
        Dim provBreak As String
        Dim x As Short
        Dim LINE_BREAK_LENGTH As Short

        LINE_BREAK_LENGTH = 100

        reportText = Environment.NewLine & Environment.NewLine & " " & Lt("Detailed Address Type Report") & " " & Environment.NewLine & Environment.NewLine
        ' Header widths (35, 8, 10, 8, 10, 8, 8, 8) match the widths DetailAddressTypeQuery uses,
        ' so the APARTMENT, LVR and RESIDENCE headings sit over the "A", "L" and "N" counts.
        reportText = reportText & SpacePad(Lt("PROVINCE"), 35) & RightJustify("PIECES", 8) & RightJustify("APARTMENT", 10) & RightJustify("LVR", 8) & RightJustify("RESIDENCE", 10) & RightJustify("PO BOX", 8) & RightJustify("RURAL", 8) & RightJustify("UNKNOWN", 8) & Environment.NewLine
        reportText = reportText & New String("-"c, LINE_BREAK_LENGTH) & Environment.NewLine

        For x = 0 To provArray.GetLength(0) - 1
            provBreak = provArray(x, 0)
            abbrev = provArray(x, 1)

            reportText = reportText & DetailAddressTypeQuery("select addtype, count(*) from addlist where left(pc,1) = '" & abbrev & "' group by addtype ", provBreak)
        Next

        abbrev = ""
        For x = 0 To provArray.GetLength(0) - 1

            abbrev = abbrev & "'" & provArray(x, 1) & "'"
            If x <> provArray.GetLength(0) - 1 Then abbrev = abbrev & ","
        Next

        provBreak = "OTHER"

        ' As in the validation report, the null-pc clause puts addresses with no postal code into
        ' OTHER.
        reportText = reportText & DetailAddressTypeQuery("select addtype, count(*) from addlist where left(pc,1) NOT IN (" & abbrev & ") OR PC IS NULL group by addtype ", provBreak)

        reportText = reportText & New String("-"c, LINE_BREAK_LENGTH) & Environment.NewLine
        reportText = reportText & DetailAddressTypeQuery("SELECT ADDTYPE, COUNT(*) FROM ADDLIST GROUP BY ADDTYPE ", Lt("TOTAL ADDRESSES"))
        reportText = reportText & New String("-"c, LINE_BREAK_LENGTH) & Environment.NewLine

        Return reportText

    End Function
    ''' <summary>
    ''' Runs a query returning (addtype, count) pairs and formats one row: "A" fills the APARTMENT
    ''' column, "L" the LVR column, "N" RESIDENCE, "P" PO BOX, "R" RURAL, and every other code, null
    ''' included, is added into UNKNOWN.
    ''' </summary>
    Private Function DetailAddressTypeQuery(ByRef SQLstring As String, ByRef title As String) As String

        Dim reportText As String = ""
        Dim rs As Recordset
        Dim apt As Double = 0
        Dim apt_notsure As Double = 0
        Dim minor As Double = 0
        Dim rural As Double = 0
        Dim poBox As Double = 0
        Dim unk As Double = 0
        Dim all As Double = 0

        rs = ImpFile.DbTemp.OpenRecordSet(SQLstring)
        If Not rs.EOF Then rs.MoveFirst()

        Do While Not rs.EOF
            Select Case FVADODB(rs.Fields(0))
                Case "A"
                    apt_notsure = FVADODB(rs.Fields(1))
                Case "L"
                    apt = FVADODB(rs.Fields(1))
                Case "N"
                    minor = FVADODB(rs.Fields(1))
                Case "P"
                    poBox = FVADODB(rs.Fields(1))
                Case "R"
                    rural = FVADODB(rs.Fields(1))
                Case Else
                    ' This is the only case that accumulates, because several distinct unknown
                    ' codes can each return their own row.
                    unk = unk + FVADODB(rs.Fields(1))
            End Select

            rs.MoveNext()
        Loop

        rs.Close()
        rs = Nothing

        ' Unlike DetailQuery, every returned row counts toward PIECES, since unmatched codes go
        ' into UNKNOWN instead of being dropped.
        all = apt_notsure + apt + minor + poBox + rural + unk

        If all > 0 Then
            reportText = SpacePad(title, 35) & RightJustify(all, 8) & RightJustify(apt_notsure, 10) & RightJustify(apt, 8) _
                         & RightJustify(minor, 10) & RightJustify(poBox, 8) & RightJustify(rural, 8) & RightJustify(unk, 8) _
                         & Environment.NewLine

        Else
            reportText = ""
        End If

        Return reportText

    End Function

    ''' <summary>
    ''' Runs the user's SQL and writes its result set either as aligned fixed-width columns or as
    ''' tab-separated lines, each optionally preceded by a header row of field names.
    ''' </summary>
    Private Function GenerateCustomSQLReport(ByRef customOptions As CustomItem) As String
        Dim reportText As String = ""
        Dim theLine As String = ""
        Dim eachField() As Short
        Dim eachFieldNumber() As Short
        Dim i As Short
        Dim rsTemp As Recordset
        Dim gap As Short = 2

        ' Only a failure to open the query jumps to handleNoGood and shows the SQL message; errors
        ' after that jump straight to handleError, which closes the recordset.
        On Error GoTo handleNoGood
        rsTemp = ImpFile.DbTemp.OpenRecordSet(customOptions.reportSQL)
        On Error GoTo handleError

        reportText = reportText & Environment.NewLine & Lt("Custom Item") & Environment.NewLine & Environment.NewLine

        If customOptions.fixedLengthFile Then

            ' eachField holds the display width of each column and eachFieldNumber its alignment:
            ' 2 right-justifies the column, any other value left-justifies it.
            ReDim eachField(rsTemp.Fields.Count - 1)
            ReDim eachFieldNumber(rsTemp.Fields.Count - 1)

            ' With a header, each width starts at the field name's length so names are never cut
            ' off, and each column starts as right-justified.
            If customOptions.header Then
                For i = 0 To rsTemp.Fields.Count - 1
                    eachField(i) = Len(rsTemp.Fields(i).Name)
                    eachFieldNumber(i) = 2
                Next
            End If

            ' First pass: widen each column to its longest non-null value and switch a column to
            ' left-justified once any value is not numeric. A "City" header and the value "Ottawa"
            ' give width 6, printed as 6 + gap = 8 characters.
            If Not (rsTemp.EOF And rsTemp.BOF) Then
                Do While Not rsTemp.EOF
                    For i = 0 To rsTemp.Fields.Count - 1
                        If Not IsDBNull(rsTemp.Fields(i).Value) Then
                            If Len(rsTemp.Fields(i).Value) > eachField(i) Then eachField(i) = Len(rsTemp.Fields(i).Value)
                            If Not IsNumeric(rsTemp.Fields(i).Value) Then eachFieldNumber(i) = 8
                        End If
                    Next
                    rsTemp.MoveNext()
                Loop
                ' Rewinds so the second pass can print the rows already measured.
                rsTemp.MoveFirst()
            End If

            If customOptions.header Then

                For i = 0 To rsTemp.Fields.Count - 1
                    If Not IsDBNull(rsTemp.Fields(i).Name) Then
                        ' Header names are always left-justified in the column width plus the
                        ' two-space gap.
                        theLine = theLine & LeftJustify(rsTemp.Fields(i).Name, eachField(i) + gap)
                    Else
                        theLine = theLine & LeftJustify("F" & (i + 1), eachField(i) + gap)
                    End If
                Next
                theLine = theLine & Environment.NewLine
                reportText = reportText & theLine
            End If

            If Not (rsTemp.EOF And rsTemp.BOF) Then

                Do While Not rsTemp.EOF

                    theLine = ""

                    For i = 0 To rsTemp.Fields.Count - 1
                        If Not IsDBNull(rsTemp.Fields(i).Value) Then
                            ' Numeric columns are right-justified to the column width and then
                            ' followed by the gap; others are left-justified over width plus gap,
                            ' so both take the same number of characters.
                            theLine = theLine & IIf(eachFieldNumber(i) = 2, RightJustify(rsTemp.Fields(i).Value, eachField(i)) & Space(gap), LeftJustify(rsTemp.Fields(i).Value, eachField(i) + gap))
                        Else
                            ' A null value is written as blanks of the full column width so later
                            ' columns stay aligned.
                            theLine = theLine & Space(eachField(i) + gap)
                        End If
                    Next

                    theLine = theLine & Environment.NewLine

                    reportText = reportText & theLine
                    rsTemp.MoveNext()
                Loop
            End If

        Else

            If customOptions.header Then
                For i = 0 To rsTemp.Fields.Count - 1
                    If Not IsDBNull(rsTemp.Fields(i).Name) Then
                        theLine = theLine & rsTemp.Fields(i).Name & vbTab
                    Else
                        theLine = theLine & "F" & i + 1 & vbTab
                    End If
                Next
                ' Drops the tab appended after the last name so the line has no trailing
                ' separator; the data lines below do the same.
                theLine = theLine.Substring(0, Len(theLine) - 1)
                theLine = theLine & Environment.NewLine
                reportText = reportText & theLine
            End If

            If Not (rsTemp.EOF And rsTemp.BOF) Then
                Do While Not rsTemp.EOF
                    theLine = ""

                    For i = 0 To rsTemp.Fields.Count - 1
                        If Not IsDBNull(rsTemp.Fields(i).Value) Then
                            theLine = theLine & rsTemp.Fields(i).Value & vbTab
                        Else
                            ' A null still emits its tab so later values keep their column
                            ' position.
                            theLine = theLine & vbTab
                        End If
                    Next
                    theLine = theLine.Substring(0, Len(theLine) - 1)
                    theLine = theLine & Environment.NewLine
                    reportText = reportText & theLine
                    rsTemp.MoveNext()
                Loop
            End If
        End If
        rsTemp.Close()
        Return reportText
' Reached only when the query could not be opened; after the message, execution runs on into
' handleError. Neither path assigns a return value, so the function returns Nothing, which &
' concatenation in GenerateReport treats as an empty string.
handleNoGood:
        MsgBox(Lt("There was an error with the SQL query submitted") & Environment.NewLine & Lt("Please check the SQL statement and try again"), , "iAddress™")
handleError:
        ' rsTemp is Nothing when opening failed, so Close is called only when a recordset exists.
        If rsTemp IsNot Nothing Then rsTemp.Close()

    End Function

    Private Sub FormGenerateGAReport2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Captions are updated when the form is first displayed, after Load has filled the lists.
        UpdateCaptions(CType(Me, Form))
    End Sub

End Class
