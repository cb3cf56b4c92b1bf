' Fills a prefix column of the addlist table from the gender of a chosen name column, looking each
' name up in a separate Access gender database. The Activated handler fills the column picker and
' arranges the language controls, and CmdGenderize_Click checks the pick before passing the source
' and target column names to DoGenderization. DoGenderization walks the gender names and the
' addlist records as two cursors sorted by name, merging them with DupStrComp. For each record it
' writes, through GetUserValue, the English or French text typed for M, F, A or U. The option
' buttons, accent checkbox and prefix boxes of this form are read directly while the run proceeds.
Option Compare Text
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.IO

Friend Class FormRealGenderization2
	Inherits System.Windows.Forms.Form
	
	Private Sub CmbColumn_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbColumn.TextChanged
		' The target name follows the chosen column plus "_Prefix", so FNAM gives FNAM_Prefix;
		' typing in the combo overwrites any custom target name, and this also runs when Activated
		' assigns cmbColumn.Text.
		txtUpdateCol.Text = cmbColumn.Text & "_Prefix"
	End Sub
    'UPGRADE_WARNING: Event cmbColumn.SelectedIndexChanged may fire when form is initialized.
    Private Sub CmbColumn_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbColumn.SelectedIndexChanged
		txtUpdateCol.Text = cmbColumn.Text & "_Prefix"
	End Sub
	
	Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub
	
	Private Sub CmdGenderize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGenderize.Click
        ' A blank or whitespace-only pick is rejected before closing, so the form stays open for a
        ' choice.
        If (String.IsNullOrWhiteSpace(cmbColumn.Text)) Then
            modIAddressMessage.MsgBox(modInternationalization.Lt("A column to Genderize on needs to be selected"), MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If
		' The form closes first and DoGenderization then runs with the names read here, still
		' reading this form's option buttons, checkbox and prefix text boxes.
		Me.Close()
        Call DoGenderization(cmbColumn.Text, txtUpdateCol.Text)
	End Sub
	
	Private Sub FormRealGenderization2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        Dim i As Integer
        ' Activated fires every time the form regains focus, so the current picks are saved before
        ' the list is rebuilt and the Text assignments below raise TextChanged.
        Dim savedColumn As String = Me.cmbColumn.Text
        Dim savedUpdateCol As String = Me.txtUpdateCol.Text
        cmbColumn.Items.Clear()

        'for genderization language options, we use '[USER_]LANG' indicator and don't care about mode, so the following is only aesthetic
        If ImpFile.currentCountryMode = "US_DB" Then
            Me.frameLanguage.Visible = False
            Me._txtFrench_0.Visible = False
            Me._txtFrench_1.Visible = False
            Me._txtFrench_2.Visible = False
            Me._txtFrench_3.Visible = False
            Me.Label4.Visible = False
            Me.Label5.Visible = False
            Me.FramePrefixes.Top = 108
            Me.genderizationStatus.Top = 267
            Me.cmdGenderize.Top = 295
            Me.cmdClose.Top = 295
            Me.Height = 372
            Me.optEnglish.Checked = True
        Else
            Me.frameLanguage.Visible = True
            Me._txtFrench_0.Visible = True
            Me._txtFrench_1.Visible = True
            Me._txtFrench_2.Visible = True
            Me._txtFrench_3.Visible = True
            Me.Label4.Visible = True
            Me.Label5.Visible = True
            Me.FramePrefixes.Top = 266
            Me.genderizationStatus.Top = 425
            Me.cmdGenderize.Top = 453
            Me.cmdClose.Top = 453
            Me.Height = 530
        End If
        ' Each Rstemp field for which IsFieldiAddressSort returns False is listed in its original
        ' case, while FNAM is matched case-insensitively and becomes the default pick when
        ' present.
        For i = 0 To ImpFile.Rstemp.Fields.Count - 1
            Dim myField As String = ImpFile.Rstemp.Fields.Item(i).Name.ToUpper
            Dim exists As Boolean = True
            If Not IsFieldiAddressSort(myField, exists) Then
                Me.cmbColumn.Items.Add(ImpFile.Rstemp.Fields.Item(i).Name)
                If ImpFile.Rstemp.Fields.Item(i).Name.ToUpper.Equals("FNAM") Then
                    Me.cmbColumn.Text = "FNAM"
                End If
            End If
		Next 

        ' A column already chosen keeps its update-column name; otherwise the update column follows
        ' the default selection.
        If Not String.IsNullOrEmpty(savedColumn) Then
            Me.cmbColumn.Text = savedColumn
            ' Restored after the column because assigning cmbColumn.Text raises TextChanged, which
            ' would otherwise reset the target to the column name plus "_Prefix".
            Me.txtUpdateCol.Text = savedUpdateCol
        Else
            Me.txtUpdateCol.Text = Me.cmbColumn.Text & "_Prefix"
        End If
	End Sub
    ''' <summary>
    ''' A merge over two name-sorted cursors, DS for gender names and tds for addlist records. A
    ''' match writes the prefix for the name's sex. A record name sorting before the current gender
    ''' name, or any record left after the gender names run out, gets the "U" prefix. A gender name
    ''' sorting before the record only advances DS.
    ''' </summary>
    Public Sub DoGenderization(ByVal colName As String, ByVal genderColName As String)
        Dim count As Integer
        Dim nm As String
        Dim tnm As String
        Dim sex As String = String.Empty
        Dim lang As String = String.Empty
        Dim compareResult As Short
        Dim DS As Recordset = Nothing
        Dim tds As Recordset = Nothing
        Dim nd As DBADO = Nothing

        ' Holds the language field read for later records under Automatic: USER_LANG, LANG, or
        ' empty when neither exists.
        Dim lastLoop As String = ""

        If Not String.IsNullOrWhiteSpace(colName) Then

            ' The target is created as a 255-character wide-text field before the gender database
            ' is checked, so it exists even when the lookup is abandoned.
            If Not ImpFile.DbTemp.DoesFieldExist("addlist", genderColName) Then
                CreateNewDatabaseFieldSpecific(genderColName, ADODB.DataTypeEnum.adVarWChar, 255, "")
            End If

            If Not File.Exists(GetGenderDatabase) Then
                modIAddressMessage.MsgBox(Lt("Cannot locate Gender Database.") & Environment.NewLine & Lt("Expected: ") & GetGenderDatabase, MsgBoxStyle.OkOnly, "iAddress™")
            Else
                Try
                    INDICATORS(True, False, True, Lt("Genderization Setup"))

                    nd = DBADO.OpenDatabase(GetGenderDatabase, DBADO.DatabaseTypeEnum.Access2000, False, DBADO.DBPWD)

                    ' With user names linked, userNames rows are tagged '1' and Names rows '2'.
                    ' Sorting by name then t puts a user entry ahead of a built-in one with the
                    ' same name. Since a match leaves DS in place, every record with that name
                    ' takes the user entry's sex.
                    If LinkUserGender(nd) Then
                        DS = nd.OpenRecordSet("SELECT *,'2' as t FROM [Names] UNION SELECT *,'1' as t FROM userNames ORDER BY [name],t")
                    Else
                        DS = nd.OpenRecordSet("SELECT * FROM [Names] ORDER BY [name]")
                    End If

                    lastLoop = ""
                    ' USER_LANG is chosen only when the language-indicator option is on and the
                    ' field exists; otherwise LANG is used if present.
                    If (optLangIndicator.Checked And ImpFile.DbTemp.DoesFieldExist("addlist", "USER_LANG")) Then
                        lastLoop = "USER_LANG"
                    ElseIf ImpFile.DbTemp.DoesFieldExist("addlist", "LANG") Then
                        lastLoop = "LANG"
                    End If
                    count = 0

                    Dim tempTime As String
                    ' Keeps the string form of the time so progress is redrawn only when that
                    ' string changes, not on every record.
                    tempTime = TimeOfDay

                    ' When the chosen column is absent from addlist no record is touched, yet the
                    ' status still reports completion.
                    If (ImpFile.DbTemp.DoesFieldExist("addlist", colName)) Then
                        'Attempting to remove the trailing space 
                        tds = ImpFile.DbTemp.OpenRecordSet("SELECT trim([" & colName & "]) as trimName, * FROM addlist ORDER BY trim([" & colName & "])")
                        'Make sure we're ordering by the trimmed Name column
                        colName = "trimName"
                        tds.MoveFirst()

                        DS.MoveFirst()
                        nm = String.Empty
                        tnm = String.Empty

                        ' The first record is read before the loop because the loop reads each
                        ' next record only after advancing tds.
                        If Not tds.EOF Then
                            ' A null first name is read as empty, so DupStrComp returns 1 and the
                            ' record gets "U". lang is left unset for that record.
                            If IsDBNull(tds.Fields(colName).Value) Then
                                tnm = ""
                            Else
                                tnm = Trim(FVSADODB(tds.Fields(colName)))
                                If chkIgnore.CheckState = CheckState.Checked Then
                                    tnm = StripAccents(tnm)
                                End If
                                If optLangIndicator.Checked Then
                                    lang = FVSADODB(tds.Fields("USER_LANG"))
                                ElseIf optAutomatic.Checked Then
                                    lang = FVSADODB(tds.Fields("LANG"))
                                End If
                            End If
                        End If
                        ' Gender names are trimmed like record names, so trailing blanks on either
                        ' side do not prevent a match.
                        If Not DS.EOF Then
                            nm = Trim(FVSADODB(DS.Fields("name")))
                            sex = FVSADODB(DS.Fields("sex"))
                        End If

                        While Not tds.EOF
                            ' Once gender names run out, the result is forced to 1 so each
                            ' remaining record gets "U". For example, gender "JEAN" against record
                            ' "JEANNE" gives -1, so DS advances until it reaches "JEANNE" (0) or a
                            ' larger name (1).
                            If DS.EOF Then compareResult = 1 Else compareResult = DupStrComp(nm.ToUpper, tnm.ToUpper)
                            Select Case compareResult
                                Case 0 'We have a match
                                    ' Under Automatic and the language indicator, the per-record
                                    ' lang selects French only when it is "F" in either case; any
                                    ' other value, empty included, falls to English in
                                    ' GetUserValue.
                                    If optEnglish.Checked Then
                                        tds.Fields.Item(genderColName).Value = GetUserValue(sex, "E")
                                    ElseIf optFrench.Checked Then
                                        tds.Fields.Item(genderColName).Value = GetUserValue(sex, "F")
                                    ElseIf optAutomatic.Checked Then
                                        tds.Fields.Item(genderColName).Value = GetUserValue(sex, lang)
                                    ElseIf optLangIndicator.Checked Then
                                        tds.Fields.Item(genderColName).Value = GetUserValue(sex, lang)
                                    Else
                                        tds.Fields.Item(genderColName).Value = GetUserValue(sex, "E")
                                    End If
                                    tds.Update()
                                ' The record's name sorts before the current gender name, so it is
                                ' absent from the gender list and is marked undetermined, with DS
                                ' left where it is.
                                Case 1
                                    'Value of Undetermined
                                    If optEnglish.Checked Then
                                        tds.Fields.Item(genderColName).Value = GetUserValue("U", "E")
                                    ElseIf optFrench.Checked Then
                                        tds.Fields.Item(genderColName).Value = GetUserValue("U", "F")
                                    ElseIf optAutomatic.Checked Then
                                        tds.Fields.Item(genderColName).Value = GetUserValue("U", lang)
                                    ElseIf optLangIndicator.Checked Then
                                        tds.Fields.Item(genderColName).Value = GetUserValue("U", lang)
                                    Else
                                        tds.Fields.Item(genderColName).Value = GetUserValue("U", "E")
                                    End If
                                    tds.Update()
                            End Select
                            ' Exactly one cursor moves per pass: DS on -1, tds on 0 or 1. That way
                            ' each record receives one value before the next is read.
                            If compareResult = -1 Then
                                DS.MoveNext()
                                If Not DS.EOF Then
                                    nm = Trim(FVSADODB(DS.Fields("name")))
                                    sex = FVSADODB(DS.Fields("sex"))
                                End If
                            Else
                                tds.MoveNext()
                                If Not tds.EOF Then
                                    tnm = Trim(FVSADODB(tds.Fields(colName)))
                                    If chkIgnore.CheckState = CheckState.Checked Then
                                        tnm = StripAccents(tnm)
                                    End If
                                    If optLangIndicator.Checked Then
                                        lang = FVSADODB(tds.Fields("USER_LANG"))
                                    ElseIf (optAutomatic.Checked AndAlso lastLoop <> "") Then
                                        lang = FVSADODB(tds.Fields(lastLoop))
                                    End If
                                    ' Counts only records reached after the first, so it ends one
                                    ' below the number of records read.
                                    count = count + 1
                                End If
                            End If
                            If tempTime <> TimeOfDay Then
                                tempTime = TimeOfDay
                                ' The percentage carries one decimal. For example, 1234 of 5000
                                ' gives 0.2468*1000 = 246.8, CLng rounds that to 247, and dividing
                                ' by 10 gives 24.7.
                                INDICATORS(True, False, True, Lt("Reformatting to Genderization ") & CStr(CLng((count / ImpFile.recordcount) * 1000) / 10) & "%", 100 * (count / ImpFile.recordcount))
                            End If
                            
                        End While

                    End If

                    genderizationStatus.Text = Lt("Genderization Complete")
                Catch ex As Exception
                    ' Any failure during the lookup or updates is reported under IADD:1041; rows
                    ' already written by tds.Update stay written.
                    GenericException(ex, "IADD:1041", Lt("Failed to genderize database"))
                Finally
                    ' Each cursor and the connection are closed only if they were opened, and the
                    ' progress indicator is cleared whether or not the run succeeded.
                    If Not tds Is Nothing Then Call tds.Close()
                    If Not DS Is Nothing Then Call DS.Close()
                    If Not nd Is Nothing Then Call nd.Close()
                    INDICATORS(False, False, False)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the prefix box for sex code M, F, A or U: the French boxes when lang upper-cases to
    ''' "F", the English ones for any other lang. An unknown sex or a blank box yields a single
    ''' space, so the written value is never empty.
    ''' </summary>
    Private Function GetUserValue(ByVal sex As String, ByVal lang As String) As String
        Dim str As String
        str = String.Empty
        sex = sex.ToUpper
        lang = lang.ToUpper

        If lang = "F" Then
            If sex = "M" Then
                str = _txtFrench_0.Text
            ElseIf sex = "F" Then
                str = _txtFrench_1.Text
            ElseIf sex = "A" Then
                str = _txtFrench_2.Text
            ElseIf sex = "U" Then
                str = _txtFrench_3.Text
            End If
        Else
            If sex = "M" Then
                str = _txtEnglish_0.Text
            ElseIf sex = "F" Then
                str = _txtEnglish_1.Text
            ElseIf sex = "A" Then
                str = _txtEnglish_2.Text
            ElseIf sex = "U" Then
                str = _txtEnglish_3.Text
            End If
        End If
        If Not String.IsNullOrWhiteSpace(str) Then
            GetUserValue = str
        Else
            GetUserValue = Space(1)
        End If

    End Function
    
    Private Sub FormRealGenderization2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' English is the starting language; the language-indicator option is offered and
        ' preselected only when IsUserLangUsed reports it for the temp database.
        Me.optEnglish.Checked = True
        If IsUserLangUsed(ImpFile.DbTemp) Then
            Me.optLangIndicator.Enabled = True
            Me.optLangIndicator.Checked = True
        Else
            Me.optLangIndicator.Enabled = False
            Me.optLangIndicator.Checked = False
        End If


        ' Automatic is enabled only when LastState is at or past StateAfterValidation; otherwise
        ' it is disabled and unchecked.
        If ImpFile.LastState >= modSetProgramState.StateAfterValidation Then
            optAutomatic.Enabled = True
        Else
            optAutomatic.Enabled = False
            optAutomatic.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Compares two upper-cased names character by character and returns -1, 0 or 1 in the order
    ''' the merge needs. An empty a gives -1 even when b is also empty, and an empty b alone gives
    ''' 1.
    ''' </summary>
    Public Function DupStrComp(ByRef a As String, ByRef b As String) As Short
        Dim LenA As Integer
        Dim LenB As Integer
        Dim count As Integer
        Dim LoopEx As Boolean

        count = 1
        LenA = Len(a)
        LenB = Len(b)
        LoopEx = False

        'Pulverize tests "if expr then" so that if expr = false skip/jump to else
        'other solutions test the expr and return immediately.  This solution adds
        'code, but avoids instantaneous jumps, I think that it should run a little
        'faster this way and not create as many if then entrants.  Brute coding
        'but more efficient (I hope)
        If LenA = 0 Then
            DupStrComp = -1
        ElseIf LenB = 0 Then
            DupStrComp = 1
        Else
            ' Only the shared prefix is scanned; any length difference is settled after the loop.
            While count <= LenA And count <= LenB
                Dim c1, c2 As Integer

                c1 = Asc(Mid(a, count, 1))
                c2 = Asc(Mid(b, count, 1))

                'unfortunately if c1 > c2 then we have no way of knowing if this
                'is the first mismatch nor do we know if we'll ever have LoopEx = True


                If c1 <> c2 Then
                    ' A hyphen in a facing a space in b counts as equal, so "JEAN-PAUL" against
                    ' "JEAN PAUL" ends the loop with LoopEx set and equal lengths, giving 0. The
                    ' reverse, a space in a facing a hyphen in b, gives 1, because 45 lies outside
                    ' 65-90.
                    If c1 = 45 And c2 = 32 Then 'That's a TRUE Symbol Anomoly
                        LoopEx = True
                    ElseIf (c2 < 65 Or c2 > 90) Then '           c2 not Alpha the way is clear
                        DupStrComp = 1
                        Exit Function
                    ElseIf (c1 < 65 Or c1 > 90) Then '    If there is a symbol anomoly it will be caught next iteration
                        DupStrComp = -1
                        Exit Function
                    ElseIf c1 < c2 Then
                        DupStrComp = -1
                        Exit Function
                    Else
                        DupStrComp = 1
                        Exit Function
                    End If
                End If
                count = count + 1
            End While
            ' A hyphen/space swap counts as a match only when lengths agree; otherwise the longer
            ' string sorts after, so "ANN" against "ANNE" gives -1.
            If LoopEx And LenA = LenB Then
                DupStrComp = 0
            ElseIf LenA > LenB Then
                DupStrComp = 1
            ElseIf LenA < LenB Then
                DupStrComp = -1
            Else
                DupStrComp = 0
            End If
        End If
    End Function

    Private Sub FormRealGenderization2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Captions pass through UpdateCaptions once the form is first displayed, after Load has
        ' set the option states.
        UpdateCaptions(Me)
    End Sub
End Class
