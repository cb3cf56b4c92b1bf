' Builds a fixed-width text preview of one mailing label from the current row of dt, and loads,
' saves and checks the label print options shown on the form. DisplayLabel runs ClearLabel, then
' RenderLabel once for each label across, then AssembleLabel; this order matters because LabelBuff
' is shared state that must be emptied before each record is rendered. RenderLabel calls DataRip
' nine times, each call building one left-hand line from up to three columns chosen in CmbLeft,
' and it right-aligns up to nine CmbRight values; both place text through InsertLine, and
' AssembleLabel joins the LabelBuff lines. DOSLablesSetRecordSet reloads dt in the chosen sort
' order, and the option helpers move settings between the controls and the stored DOS print
' options. Option Compare Text makes every string comparison here ignore case, including field
' names such as "STATE" or "PC".
Option Compare Text

Imports System.Text

Partial Friend Class FormDOSLabels2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one line from up to three field values and writes it at column LPos on line pLine.
    ''' pLine is ByRef and goes up by one for each line written, so RenderLabel's repeated calls
    ''' fill consecutive lines. When dtCurrentRow is past the last row, or the selected fields hold
    ''' no characters, nothing is written and pLine is left unchanged.
    ''' </summary>
    Public Sub DataRip(ByRef pLine As Integer, ByVal LPos As Integer, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String)


        ' Line Position is the line # (0 to NumberOfLines-1).  LPos is where on the line
        ' to start putting the information. F1, F2 and F3 are the Database fields being 
        ' passed in
        ' Split the string

        Dim SBuff As String         ' String being assembled
        Dim Buff1 As String                'holds the data from the DB
        Dim Buff2 As String                'holds the data from the DB
        Dim Buff3 As String                'holds the data from the DB

        ' Buffers start empty, so an unselected field counts as length 0 and is treated as blank
        ' below.
        Buff1 = String.Empty
        Buff2 = String.Empty
        Buff3 = String.Empty

        ' pull the data from the array here

        If dtCurrentRow >= dt.Rows.Count Then
            Exit Sub
        End If

        ' Check to make sure that at least one field is selected.  If not then
        ' just add a blank line and exit

        If String.IsNullOrWhiteSpace(F1) AndAlso
              String.IsNullOrWhiteSpace(F2) AndAlso
              String.IsNullOrWhiteSpace(F3) Then

            ' A row with no fields selected always takes a line, even when chkIgnoreBlankLines is
            ' checked, which keeps empty combo rows in the layout.
            InsertLine(pLine, LPos, String.Empty)
            pLine = pLine + 1
            Exit Sub

        End If

        If Not String.IsNullOrWhiteSpace(F1) Then
            Buff1 = dt.Rows(dtCurrentRow).Item(F1).ToString
            ' The value is round-tripped through Encoding.Default, so any character that encoding
            ' cannot represent is swapped for its fallback character before the text is measured.
            Buff1 = System.Text.Encoding.Default.GetString(System.Text.Encoding.Default.GetBytes(Buff1))
        End If
        If Not String.IsNullOrWhiteSpace(F2) Then
            Buff2 = dt.Rows(dtCurrentRow).Item(F2).ToString
            Buff2 = System.Text.Encoding.Default.GetString(System.Text.Encoding.Default.GetBytes(Buff2))
        End If
        If Not String.IsNullOrWhiteSpace(F3) Then
            Buff3 = dt.Rows(dtCurrentRow).Item(F3).ToString
            Buff3 = System.Text.Encoding.Default.GetString(System.Text.Encoding.Default.GetBytes(Buff3))
        End If

        Dim Size1 As Integer = Buff1.Length
        Dim Size2 As Integer = Buff2.Length
        Dim Size3 As Integer = Buff3.Length

        ' This test uses length, not whitespace, so a value made only of spaces still counts as
        ' content and goes on to the width checks.
        If (Size1 + Size2 + Size3) = 0 Then
            ' Nothing for this row
            Exit Sub
        Else
            ' This is the fit case: all three values plus two single separators fit in the label
            ' width. For example, with width 40, values of 20, 5 and 13 characters total 38 + 2 =
            ' 40, which fits.
            If ((Size1 + Size2 + Size3) + 2) <= GetAnyInteger(txtLabelWidth.Text) Then

                ' Figure out which ones are blank
                If String.IsNullOrWhiteSpace(Buff2) And String.IsNullOrWhiteSpace(Buff3) Then

                    SBuff = Buff1
                ElseIf String.IsNullOrWhiteSpace(Buff2) Then

                    SBuff = Buff1 & Space(1) & Buff3

                ElseIf String.IsNullOrWhiteSpace(Buff3) Then

                    SBuff = Buff1 & Space(1) & Buff2

                Else

                    SBuff = Buff1 & Space(1) & Buff2 & Space(1) & Buff3
                End If

                ' Double spacing puts two spaces between a state/province and the zip/postal code
                ' that follows it. This happens only when that pair sits in fields 1-2 or fields
                ' 2-3. If the wider text no longer fits, single spacing is restored. For example,
                ' a 38-character total gives 41 characters with width 40, so it reverts.
                If chkDoubleSpace.Checked Then
                    ' The "US_DB" mode matches STATE/ZIP field names. Every other mode matches
                    ' PROV/PC.
                    If ImpFile.currentCountryMode = "US_DB" Then
                        If (F1 = "STATE" Or F1 = "ORIGSTATE") And (F2 = "ZIP" Or F2 = "ORIGZIP") Then
                            SBuff = Buff1 & Space(2) & Buff2 & Space(1) & Buff3
                            ' Make sure that the buffer is not longer than the label
                            If SBuff.Length > GetAnyInteger(txtLabelWidth.Text) Then
                                SBuff = Buff1 & Space(1) & Buff2 & Space(1) & Buff3
                            End If
                        ElseIf (F2 = "STATE" Or F2 = "ORIGSTATE") And (F3 = "ZIP" Or F3 = "ORIGZIP") Then
                            SBuff = Buff1 & Space(1) & Buff2 & Space(2) & Buff3
                            ' Make sure that the buffer is not longer than the label
                            If SBuff.Length > GetAnyInteger(txtLabelWidth.Text) Then
                                SBuff = Buff1 & Space(1) & Buff2 & Space(1) & Buff3
                            End If
                        End If
                    Else
                        If (F1 = "PROV" Or F1 = "ORIGPROV") And (F2 = "PC" Or F2 = "ORIGPC") Then
                            SBuff = Buff1 & Space(2) & Buff2 & Space(1) & Buff3
                            ' Make sure that the buffer is not longer than the label
                            If SBuff.Length > GetAnyInteger(txtLabelWidth.Text) Then
                                SBuff = Buff1 & Space(1) & Buff2 & Space(1) & Buff3
                            End If
                        ElseIf (F2 = "PROV" Or F2 = "ORIGPROV") And (F3 = "PC" Or F3 = "ORIGPC") Then
                            SBuff = Buff1 & Space(1) & Buff2 & Space(2) & Buff3
                            ' Make sure that the buffer is not longer than the label
                            If SBuff.Length > GetAnyInteger(txtLabelWidth.Text) Then
                                SBuff = Buff1 & Space(1) & Buff2 & Space(1) & Buff3
                            End If
                        End If
                    End If
                End If

            ElseIf F1 = "PC" Then

                Dim midpoint As Integer

                Dim combinecount As Integer
                ' The overflow case with the postal code first keeps the code whole and lets the
                ' other two values share what is left. combinecount is the width minus the code
                ' and its separator. This split is chosen only by the exact name PC, in any case
                ' and in any country mode.
                combinecount = GetAnyInteger(txtLabelWidth.Text) - Size1 - 1

                If combinecount > 0 Then
                    ' Half of what remains after the second separator. Integer division drops any
                    ' half. With width 40 and a 6-character code, combinecount is 33 and midpoint
                    ' is 16, giving 6+1+16+1+16 = 40. A combinecount of 32 gives 15, and 34
                    ' gives 16.
                    midpoint = CShort((combinecount - 1) \ 2)

                    ' A value shorter than midpoint stays whole and the other is cut to fill the
                    ' rest. For example, with width 40, a 7-character code and a 10-character
                    ' Buff2: combinecount is 32 and midpoint is 15, so Buff3 is cut to 32-10-1 =
                    ' 21 and the line is 7+1+10+1+21 = 40. On this branch the total already
                    ' overflows, so the cut value is always long enough for Substring.
                    If Size2 < midpoint Then
                        SBuff = Buff1 & Space(1) & Buff2 & Space(1) & Buff3.Substring(0, combinecount - Size2 - 1)
                    ElseIf Size3 < midpoint Then
                        SBuff = Buff1 & Space(1) & Buff2.Substring(0, combinecount - Size3 - 1) & Space(1) & Buff3
                    Else

                        ' Both values are at least midpoint long, so each is cut to exactly
                        ' midpoint.
                        SBuff = Buff1 & Space(1) & Buff2.Substring(0, midpoint) & Space(1) & Buff3.Substring(0, midpoint)

                    End If
                Else
                    ' The code alone fills the label, so only the code is shown, cut to the width.
                    ' Strings.Left returns the whole string when it is already short enough.
                    SBuff = Strings.Left(Buff1, GetAnyInteger(txtLabelWidth.Text))
                End If

            ElseIf F2 = "PC" Then

                Dim midpoint As Integer
                Dim combinecount As Integer
                ' The same split applies with the postal code in the middle: Buff1 and Buff3 share
                ' what is left after the code and one separator.
                combinecount = GetAnyInteger(txtLabelWidth.Text) - Size2 - 1
                If combinecount > 0 Then
                    midpoint = CShort((combinecount - 1) \ 2)

                    ' A short Buff1 stays whole and Buff3 is cut. Otherwise a short Buff3 stays
                    ' whole and Buff1 is cut. Otherwise both are cut to midpoint.
                    If Size1 < midpoint Then
                        SBuff = Buff1 & Space(1) & Buff2 & Space(1) & Buff3.Substring(0, combinecount - Size1 - 1)
                    ElseIf Size3 < midpoint Then
                        SBuff = Buff1.Substring(0, combinecount - Size3 - 1) & Space(1) & Buff2 & Space(1) & Buff3
                    Else

                        SBuff = Buff1.Substring(0, midpoint) & Space(1) & Buff2 & Space(1) & Buff3.Substring(0, midpoint)

                    End If
                Else
                    ' As above, only the code is shown when it leaves no room for the others.
                    SBuff = Strings.Left(Buff2, GetAnyInteger(txtLabelWidth.Text))
                End If
            ElseIf F3 = "PC" Then

                ' Same split with the postal code last.
                Dim midpoint As Integer
                Dim combinecount As Integer
                combinecount = GetAnyInteger(txtLabelWidth.Text) - Size3 - 1
                If combinecount > 0 Then
                    midpoint = CInt((combinecount - 1) \ 2)

                    ' The choice mirrors the first-code case, with Buff1 and Buff2 as the pair
                    ' being cut.
                    If Size1 < midpoint Then
                        SBuff = Buff1 & Space(1) & Buff2.Substring(0, combinecount - Size1 - 1) & Space(1) & Buff3
                    ElseIf Size2 < midpoint Then
                        SBuff = Buff1.Substring(0, combinecount - Size2 - 1) & Space(1) & Buff2 & Space(1) & Buff3
                    Else
                        SBuff = Buff1.Substring(0, midpoint) & Space(1) & Buff2.Substring(0, midpoint) & Space(1) & Buff3
                    End If
                Else
                    SBuff = Strings.Left(Buff3, GetAnyInteger(txtLabelWidth.Text))
                End If
            Else
                ' No postal code is involved, so the joined text is simply cut to the width. Its
                ' length is the total plus 2, which exceeds the width on this branch, so Substring
                ' always has enough characters.
                SBuff = (Buff1 & Space(1) & Buff2 & Space(1) & Buff3).
                          Substring(0, GetAnyInteger(txtLabelWidth.Text))
            End If
        End If

        ' Trim removes the leading or trailing spaces left by blank values before the line is
        ' written.
        If Not String.IsNullOrWhiteSpace(SBuff) Then
            SBuff = Trim(SBuff)
            InsertLine(pLine, LPos, SBuff)
            pLine = pLine + 1
        Else
            ' A whitespace-only result still takes a line unless ignore-blank is checked. Even
            ' then, it is only written while pLine is below the last index of LabelBuff, so a
            ' blank line never fills the final slot.
            If chkIgnoreBlankLines.Checked = False Then
                If pLine < LabelBuff.Length - 1 Then
                    InsertLine(pLine, LPos, "")
                    pLine = pLine + 1
                End If
            End If
        End If


    End Sub


    Public Sub RenderLabel(ByVal LabelAcross As Integer)
        'Rip Each row of the table into the record set
        Dim Count As Integer
        Dim i As Short      'Counter for fields
        Dim l As Integer 'Label Across Start position based on the position in the array(start from 0)
        Dim buffer As String 'Buffer used to stor the text itr add to the listbox


        'Check to make sure there are positions.

        If txtLabelPos Is Nothing Then

            Exit Sub

        End If

        'Setting Row that will be used to parse txtFrom
        Count = 0

        'Setting Label Across Position
        l = 0

        'Get the position directly from the label data grid

        'on a label start at this position.
        If IsNumeric(txtLabelPos(LabelAcross).Text) Then

            ' A non-numeric position falls back to column 0. With the saved defaults, the second
            ' label across starts at column 51.
            l = CShort(txtLabelPos(LabelAcross).Text)

        Else

            l = 0

        End If

        For i = 0 To 8

            DataRip(Count, l, Me.CmbLeft(i * 3).Text, Me.CmbLeft((i * 3) + 1).Text, Me.CmbLeft((i * 3) + 2).Text)

        Next

        ' Right fields start again at the first line
        Count = 0

        'Render Right Fields to Screen in numfields

        For i = 0 To 8
            If Me.CmbRight(i).Text <> "" Then
                ' Unlike DataRip, this lookup does not check that dtCurrentRow is within the
                ' table.
                buffer = dt.Rows(dtCurrentRow).Item(Me.CmbRight(i).Text).ToString.Trim
                ' The value is right-aligned: its start column is width + 1 + l minus its length,
                ' so every right value ends at the same column. With width 40, l 1 and a
                ' 5-character value, it starts at column 37.
                InsertLine(Count, CInt(txtLabelWidth.Text) + 1 + l - buffer.Length, buffer)

                ' With ignore-blank checked, an empty right value gives its line back, so the next
                ' right field lands on the same line.
                If buffer.Trim.Length = 0 And chkIgnoreBlankLines.CheckState = CheckState.Checked Then

                    Count = Count - 1

                End If


            End If

            Count = Count + 1

        Next


    End Sub

    ''' <summary>
    ''' Joins the first Lines entries of LabelBuff with newlines, passing each entry through
    ''' ReplaceExtraChars. Lines is not changed.
    ''' </summary>
    Public Function AssembleLabel(ByRef Lines As Integer, ByVal isContinuousFormPrinter As Boolean) As String

        Dim SBuff As String
        Dim i As Integer

        SBuff = String.Empty

        For i = 0 To Lines - 1
            ' While SBuff is still whitespace, each new line replaces it instead of being
            ' appended, so leading blank lines are dropped.
            If SBuff.Trim.Length > 0 Then
                SBuff = SBuff & Environment.NewLine & ReplaceExtraChars(LabelBuff(i))
            Else
                SBuff = ReplaceExtraChars(LabelBuff(i))
            End If
        Next

        If Not isContinuousFormPrinter Then
            ' For non-continuous printers, trailing CR/LF pairs are stripped; for example,
            ' "A\r\nB\r\n\r\n" becomes "A\r\nB". Continuous-form output keeps them. A string of 2
            ' characters or fewer is left as is.
            Do While (SBuff.Length > 2) And (Environment.NewLine = Strings.Right(SBuff, 2))
                SBuff = SBuff.Substring(0, SBuff.Length - 2)
            Loop
        End If

        Return SBuff

    End Function

    ''' <summary>
    ''' Empties LabelBuff entries 0-8, the nine lines that DisplayLabel asks AssembleLabel to join.
    ''' </summary>
    Public Sub ClearLabel()

        Dim LoopVar As Short

        For LoopVar = 0 To 8

            LabelBuff(LoopVar) = ""

        Next

    End Sub

    Private Sub DisplayLabel()

        'Display Label

        Dim countRight As Integer

        ' The record number is shown 1-based, while dtCurrentRow is 0-based.
        lblRecordNumber.Text = (dtCurrentRow + 1).ToString

        ' Need to get a count of the number of columns at the current cursor position

        countRight = GetAnyInteger(txtLabelAcross.Text)
        ' A count of 0 is treated as 1, so the first label is always rendered.
        If countRight = 0 Then countRight = 1

        ClearLabel()

        ' At most four labels across are rendered, one for each txtLabelPos box; a count of 6
        ' still renders four.
        For LoopVar = 0 To 3

            If countRight > LoopVar Then
                RenderLabel(LoopVar)
            End If

        Next

        ' PrintType 1 is passed as the continuous-form flag, which keeps trailing blank lines in
        ' the preview.
        txtShowAddress.Text = AssembleLabel(9, (printOptions.PrintType = 1))


    End Sub

    ''' <summary>
    ''' Stores one sort field by slot. DOSLablesSetRecordSet reads slots 0-5.
    ''' </summary>
    Public Sub SetSortOrder(ByRef i As Short, ByRef sortField As String)

        SortOrder(i) = sortField

    End Sub

    Public Function GetSortOrder(ByRef i As Short) As String

        GetSortOrder = SortOrder(i)

    End Function

    ''' <summary>
    ''' Replaces dt with the rows of addlist from the work file and returns True only when at least
    ''' one row came back. dtCurrentRow is not reset here.
    ''' </summary>
    Public Function DOSLablesSetRecordSet() As Boolean

        Dim SQLSelect As String

        If chkIncludeUncoded.CheckState = CheckState.Checked Then
            SQLSelect = "select * from addlist "
        Else
            ' Unless uncoded records are included, rows whose listOrder is null are left out.
            SQLSelect = "select * from addlist where not isnull(listOrder)"
        End If


        Dim SortOrderString As String = String.Empty

        ' Non-empty slots form the ORDER BY list in slot order, and empty slots are skipped. For
        ' example, "ZIP", "" and "NAME" give " Order By ZIP , NAME".
        For i As Integer = 0 To 5

            If SortOrder(i) <> "" Then

                If String.IsNullOrWhiteSpace(SortOrderString) Then
                    SortOrderString = " Order By " & SortOrder(i)
                Else
                    SortOrderString = SortOrderString & " , " & SortOrder(i)
                End If

            End If


        Next

        SQLSelect = SQLSelect & Space(1) & SortOrderString

        ' ImpFile's ADO connection is closed while DBOLE reads the work file and is reopened
        ' afterwards.
        ImpFile.CloseADO()

        dt = DBOLE.GetDataTable(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "", SQLSelect)

        ImpFile.OpenADO()

        Return dt.Rows.Count > 0

    End Function

    ''' <summary>
    ''' Produces a text summary with one line per left row that has any field chosen: the three
    ''' field names padded to 30 by SpacePad, then a right field name.
    ''' </summary>
    Public Function GetOptions() As String

        Dim c As Integer 'Counter between
        Dim LabelAcross As Integer 'Counter Variable across the Page
        Dim LabelDown As Integer 'Counter Variable down the page
        Dim sequencer As Integer 'Counter variable for which position is looked at
        Dim sOut As String  'final String.
        Dim tmpString As String

        c = 0

        sOut = String.Empty

        For LabelAcross = 0 To 8

            tmpString = ""

            ' Selct all three of the database "fields"
            For LabelDown = 0 To 2

                sequencer = (LabelAcross * 3) + LabelDown
                tmpString = tmpString & CmbLeft(sequencer).Text & " "

            Next

            'Look for blank columns.  this is to stop printer from printing
            'out invalid positions

            If Trim(tmpString) <> "" Then

                ' c counts only the listed rows, so a row is paired with CmbRight(c) and not with
                ' its own index. For example, if row 0 is blank and row 1 is used, row 1 is listed
                ' with CmbRight(0).
                tmpString = SpacePad(tmpString, 30) & " " & CmbRight(c).Text

                sOut = sOut & tmpString & Environment.NewLine

                c = c + 1

            End If

        Next

        Return sOut

    End Function

    ''' <summary>
    ''' Re-renders the preview only once loading is finished and the width is a positive number.
    ''' Otherwise it shows a placeholder in txtShowAddress.
    ''' </summary>
    Private Sub DisplayLabelCheckField()

        If initialLoad Then Exit Sub

        If IsNumeric(txtLabelWidth.Text) Then

            If (CDbl(txtLabelWidth.Text) > 0.0) Then

                DisplayLabel()

            Else

                MsgBox(Lt("Label Width Must Be A Positive Number"), MsgBoxStyle.Exclamation, Lt("Warning"))

                txtShowAddress.Text = Lt("<Enter a valid label width>")
            End If

        Else

            ' If the string is empty then the exception raised is due
            ' to a form loading prior to selecting values from the object list view
            ' every time the object list view is set, the label 
            ' generate field will attempt to redraw the sample label.
            ' 
            If txtLabelWidth.Text <> "" Then
                ' An empty width shows the placeholder without a message box.
                MsgBox(Lt("Label width is not numeric"), MsgBoxStyle.Exclamation, Lt("Warning"))
            End If

            txtShowAddress.Text = Lt("<Enter a valid label width>")

        End If

    End Sub

    ''' <summary>
    ''' Loads each stored option into its control. A stored -1 means no value was saved, and the
    ''' default is used: 10 cpi, 6 lines per inch, top margin 0, 8 lines, width 40, 1 across, and
    ''' positions 1, 51, 101 and 151.
    ''' </summary>
    Private Sub SetFormOptions()

        Dim str As String

        GetOptionRadio(DOS_LABEL_FONT_SIZE_10, Me.opt10Char, 1)
        GetOptionRadio(DOS_LABEL_FONT_SIZE_12, Me.opt12Char, 0)
        GetOptionRadio(DOS_LABEL_FONT_SIZE_17, Me.opt17Char, 0)
        GetOptionRadio(DOS_LABEL_LINE_INCH_6, Me.opt6Line, 1)
        GetOptionRadio(DOS_LABEL_LINE_INCH_8, Me.opt8Line, 0)
        GetOptionInt(DOS_LABEL_TOP_MARGIN, Me.txtTopMargin, 0)
        GetOptionInt(DOS_LABEL_NUM_LINES, Me.txtLinesPerLabel, 8)
        GetOptionInt(DOS_LABEL_WIDTH, Me.txtLabelWidth, 40)
        GetOptionInt(DOS_LABEL_ACROSS, Me.txtLabelAcross, 1)


        GetOptionInt(DOS_LABEL_POSITION_1, Me.txtLabelPos(0), 1)
        GetOptionInt(DOS_LABEL_POSITION_2, Me.txtLabelPos(1), 51)
        GetOptionInt(DOS_LABEL_POSITION_3, Me.txtLabelPos(2), 101)
        GetOptionInt(DOS_LABEL_POSITION_4, Me.txtLabelPos(3), 151)

        ' Include-uncoded is restored only when ImpFile.LastState is StateAfterSort;
        ' SaveFormOptions uses the same guard.
        If ImpFile.LastState = modSetProgramState.StateAfterSort Then
            str = DOS_LABEL_INCLUDE_UNCODED
            GetOptionCheck(str, chkIncludeUncoded)
        End If


        ' GetOptionCheck has no default: any non-zero stored value, including -1, checks the box.
        str = DOS_LABEL_PC_DOUBLE_SPACE
        GetOptionCheck(str, chkDoubleSpace)

    End Sub

    ''' <summary>
    ''' Saves radio buttons as 1 or 0, text boxes through GetAnyInteger, and check boxes as their
    ''' CheckState number.
    ''' </summary>
    Private Sub SaveFormOptions()

        Dim str As String
        Dim intVal As Integer

        str = DOS_LABEL_FONT_SIZE_10
        intVal = If(Me.opt10Char.Checked, 1, 0)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_FONT_SIZE_12
        intVal = If(Me.opt12Char.Checked, 1, 0)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_FONT_SIZE_17
        intVal = If(Me.opt17Char.Checked, 1, 0)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_LINE_INCH_6
        intVal = If(Me.opt6Line.Checked, 1, 0)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_LINE_INCH_8
        intVal = If(Me.opt8Line.Checked, 1, 0)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_TOP_MARGIN
        intVal = GetAnyInteger(Me.txtTopMargin.Text)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_NUM_LINES
        intVal = GetAnyInteger(Me.txtLinesPerLabel.Text)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_WIDTH
        intVal = GetAnyInteger(Me.txtLabelWidth.Text)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_ACROSS
        intVal = GetAnyInteger(Me.txtLabelAcross.Text)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_POSITION_1
        intVal = GetAnyInteger(Me.txtLabelPos(0).Text)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_POSITION_2
        intVal = GetAnyInteger(Me.txtLabelPos(1).Text)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_POSITION_3
        intVal = GetAnyInteger(Me.txtLabelPos(2).Text)
        SaveDosPrintOption(str, intVal)

        str = DOS_LABEL_POSITION_4
        intVal = GetAnyInteger(Me.txtLabelPos(3).Text)
        SaveDosPrintOption(str, intVal)

        If ImpFile.LastState = modSetProgramState.StateAfterSort Then
            str = DOS_LABEL_INCLUDE_UNCODED
            intVal = Me.chkIncludeUncoded.CheckState
            SaveDosPrintOption(str, intVal)
        End If

        str = DOS_LABEL_PC_DOUBLE_SPACE
        intVal = Me.chkDoubleSpace.CheckState
        SaveDosPrintOption(str, intVal)

    End Sub

    ''' <summary>
    ''' A stored -1 means the option is missing, and the default is shown instead. The stored value
    ''' is held as a Short.
    ''' </summary>
    Private Sub GetOptionInt(ByRef optName As String, ByRef chkName As TextBox, ByRef defaultValue As Short)

        Dim optValue As Short
        optValue = GetDosPrintOption(optName)
        If optValue = -1 Then
            chkName.Text = CStr(defaultValue)
        Else
            chkName.Text = CStr(optValue)
        End If

    End Sub

    ''' <summary>
    ''' After the -1 fallback, only the value 1 checks the button; any other value clears it.
    ''' </summary>
    Private Sub GetOptionRadio(ByRef optName As String, ByRef chkName As RadioButton, ByRef defaultValue As Short)

        Dim optValue As Short
        optValue = GetDosPrintOption(optName)
        If optValue = -1 Then optValue = defaultValue

        If optValue = 1 Then
            chkName.Checked = True
        Else
            chkName.Checked = False
        End If

    End Sub

    Private Sub GetOptionCheck(ByRef optName As String, ByRef chkName As CheckBox)

        Dim IntVal As Integer
        IntVal = GetDosPrintOption(optName)
        chkName.Checked = CBool(IntVal)

    End Sub

    ''' <summary>
    ''' Checks the settings in order and stops at the first failure with a message, focusing the
    ''' field where there is one. Only when every check passes does it save the options and hand
    ''' this form and printOptions to FormDOSPrint2, which is disposed afterwards.
    ''' </summary>
    Private Sub PrintCommon()

        Dim count As Short      'text box counter
        Dim ErrS As String


        If Not IsNumeric(txtLabelWidth.Text) Then
            ErrS = "Label width is not valid"
            MsgBox(Lt(ErrS), MsgBoxStyle.OkOnly, "iAddress™")
            Me.txtLabelWidth.Focus()
            Exit Sub
        ElseIf CDbl(txtLabelWidth.Text) <= 0.0# Then
            ErrS = "Label width must be greater than 0"
            MsgBox(Lt(ErrS), MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If

        If Not IsNumeric(txtLinesPerLabel.Text) Then
            ErrS = "Field is not numeric"
            MsgBox(Lt(ErrS), MsgBoxStyle.OkOnly, "iAddress™")
            Me.txtLinesPerLabel.Focus()
            Exit Sub
        End If

        If Not IsNumeric(txtTopMargin.Text) Then
            ErrS = "Field is not numeric"
            MsgBox(Lt(ErrS), MsgBoxStyle.OkOnly, "iAddress™")
            Me.txtTopMargin.Focus()
            Exit Sub
        End If


        For count = 0 To 3
            If Not IsNumeric(txtLabelPos(count).Text) Then
                ErrS = "Field is not numeric"
                MsgBox(Lt(ErrS), MsgBoxStyle.OkOnly, "iAddress™")
                Me.txtLabelPos(count).Focus()
                Exit Sub
            End If
        Next

        ' The top margin must be smaller than the lines per label, so equal values such as 8 and 8
        ' are also rejected.
        If CShort(txtTopMargin.Text) >= CShort(txtLinesPerLabel.Text) Then
            ErrS = "The Top Margin setting can not be greater than Lines Per Label"
            MsgBox(Lt(ErrS), MsgBoxStyle.OkOnly, "iAddress™")
            Me.txtTopMargin.Focus()
            Exit Sub
        End If

        SaveFormOptions()

        Using frmDOSPrint As New FormDOSPrint2
            frmDOSPrint.UserPrintOptions(Me, printOptions)
        End Using

    End Sub

    ''' <summary>
    ''' Trims every combo and checks that each non-empty one names a column of dt. Empty combos
    ''' always pass. The first invalid name is reported, focused and cleared, and the loop is ended
    ''' by moving the counter past its limit. The right combos are checked only when all 27 left
    ''' combos pass.
    ''' </summary>
    Private Function CheckComboBoxes() As Boolean

        Dim count As Integer
        Dim Passed As Boolean
        Dim errS As String

        Passed = True

        'Check columns.
        For count = 0 To 26
            ' Make sure that the field to search on does not contain any spaces
            ' at the beginning or end of the selected text.  This could happen
            ' under heavy keyboard activity
            If Not CmbLeft(count).Text.Equals(CmbLeft(count).Text.Trim) Then
                CmbLeft(count).Text = CmbLeft(count).Text.Trim
            End If


            If Not String.IsNullOrWhiteSpace(CmbLeft(count).Text) AndAlso
                Not dt.Columns.Contains(CmbLeft(count).Text) Then
                Passed = False
                CmbLeft(count).Focus()
                errS = CmbLeft(count).Text
                errS = errS & Lt(" is not a valid field.")
                MsgBox(errS, MsgBoxStyle.OkOnly, "iAddress™")
                CmbLeft(count).Text = ""
                count = 27
            End If
        Next

        'Check columns.
        If Passed Then
            For count = 0 To 8
                ' Make sure that the field to search on does not contain any spaces
                ' at the beginning or end of the selected text.  This could happen
                ' under heavy keyboard activity
                If Not CmbRight(count).Text.Equals(CmbRight(count).Text.Trim) Then
                    CmbRight(count).Text = CmbRight(count).Text.Trim
                End If

                If Not String.IsNullOrWhiteSpace(CmbRight(count).Text) AndAlso
                        Not dt.Columns.Contains(CmbRight(count).Text) Then
                    Passed = False
                    CmbRight(count).Focus()
                    errS = CmbRight(count).Text
                    errS = errS & Lt(" is not a valid field.")
                    MsgBox(errS, MsgBoxStyle.OkOnly, "iAddress™")
                    CmbRight(count).Text = ""
                    count = 9
                End If
            Next
        End If


        Return Passed

    End Function

    ''' <summary>
    ''' Entry 0 is always the new-template marker. After it come the saved DosLabelTemplate names,
    ''' and templateName is selected when present; otherwise entry 0 is selected.
    ''' </summary>
    Private Sub SetTemplateList(ByVal templateName As String)

        cmbTemplates.Items.Clear()
        cmbTemplates.Items.Add(Template.STR_NEW_TEMPLATE)

        Dim templateList As List(Of JSONGenericTemplate) = Template.GetGenericTemplateList("DosLabelTemplate")
        For Each tmplt As JSONGenericTemplate In templateList
            cmbTemplates.Items.Add(tmplt.TemplateName)
        Next

        If cmbTemplates.Items.Contains(templateName) Then
            cmbTemplates.SelectedItem = templateName
        Else
            cmbTemplates.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Returns 10 when no font-size option is checked.
    ''' </summary>
    Private Function GetCharsPerInch() As Integer

        If Me.opt10Char.Checked = True Then
            Return 10
        ElseIf Me.opt12Char.Checked = True Then
            Return 12
        ElseIf Me.opt17Char.Checked = True Then
            Return 17
        Else
            Return 10
        End If

    End Function

    ''' <summary>
    ''' All three options are cleared first, so exactly one ends up checked. Any value other than 12
    ''' or 17 selects 10.
    ''' </summary>
    Private Sub SetCharsPerInch(ByVal numChars As Integer)

        Me.opt10Char.Checked = False
        Me.opt12Char.Checked = False
        Me.opt17Char.Checked = False

        Select Case numChars
            Case 10
                Me.opt10Char.Checked = True
            Case 12
                Me.opt12Char.Checked = True
            Case 17
                Me.opt17Char.Checked = True
            Case Else
                Me.opt10Char.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' Returns 6 when neither line-spacing option is checked.
    ''' </summary>
    Private Function GetLinesPerInch() As Integer

        If Me.opt6Line.Checked Then
            Return 6
        ElseIf Me.opt8Line.Checked Then
            Return 8
        Else
            Return 6
        End If

    End Function

    ''' <summary>
    ''' Both options are cleared first. Any value other than 8 selects 6.
    ''' </summary>
    Private Sub SetLinesPerInch(ByVal numLines As Integer)

        Me.opt6Line.Checked = False
        Me.opt8Line.Checked = False

        Select Case numLines
            Case 6
                Me.opt6Line.Checked = True
            Case 8
                Me.opt8Line.Checked = True
            Case Else
                Me.opt6Line.Checked = True
        End Select

    End Sub


    ' Sets values for the label data grid.
    Private Sub SetFieldValues(ByVal Column As String,
                               ByVal one As String,
                               ByVal two As String,
                               ByVal three As String,
                               ByVal four As String,
                               ByVal five As String,
                               ByVal six As String,
                               ByVal seven As String,
                               ByVal eight As String,
                               ByVal nine As String)

        ' "DosLabelRightFields" fills CmbRight 0-8 in order. "DosLabelLeftNFields" fills the Nth
        ' combo of each of the nine left lines, at index line*3 + N-1, which is the layout
        ' RenderLabel reads. Any other Column changes nothing.
        Select Case Column

            Case "DosLabelRightFields"

                Me.CmbRight(0).Text = one
                Me.CmbRight(1).Text = two
                Me.CmbRight(2).Text = three
                Me.CmbRight(3).Text = four
                Me.CmbRight(4).Text = five
                Me.CmbRight(5).Text = six
                Me.CmbRight(6).Text = seven
                Me.CmbRight(7).Text = eight
                Me.CmbRight(8).Text = nine

            Case "DosLabelLeft1Fields"

                Me.CmbLeft(0).Text = one
                Me.CmbLeft(3).Text = two
                Me.CmbLeft(6).Text = three
                Me.CmbLeft(9).Text = four
                Me.CmbLeft(12).Text = five
                Me.CmbLeft(15).Text = six
                Me.CmbLeft(18).Text = seven
                Me.CmbLeft(21).Text = eight
                Me.CmbLeft(24).Text = nine

            Case "DosLabelLeft2Fields"

                Me.CmbLeft(1).Text = one
                Me.CmbLeft(4).Text = two
                Me.CmbLeft(7).Text = three
                Me.CmbLeft(10).Text = four
                Me.CmbLeft(13).Text = five
                Me.CmbLeft(16).Text = six
                Me.CmbLeft(19).Text = seven
                Me.CmbLeft(22).Text = eight
                Me.CmbLeft(25).Text = nine

            Case "DosLabelLeft3Fields"

                Me.CmbLeft(2).Text = one
                Me.CmbLeft(5).Text = two
                Me.CmbLeft(8).Text = three
                Me.CmbLeft(11).Text = four
                Me.CmbLeft(14).Text = five
                Me.CmbLeft(17).Text = six
                Me.CmbLeft(20).Text = seven
                Me.CmbLeft(23).Text = eight
                Me.CmbLeft(26).Text = nine

        End Select

    End Sub

End Class
