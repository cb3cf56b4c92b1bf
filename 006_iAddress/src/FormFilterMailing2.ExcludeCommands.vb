' Runs the filter-mailing form's load-time setup and its exclude commands. Almost every exclude
' builds a SQL condition from the user's choices, copies the matching addlist rows into
' excludelist and then deletes the same rows from addlist, in that order. Unless the shared
' filterSeeds flag is set, each query also adds "mergefile <> -1" so those rows are kept. After an
' exclude, PopulateList and SetRandomSelectLabel refresh the display. Option Compare Text makes
' string comparisons here case-insensitive, such as country-mode checks.
Option Compare Text
Option Strict Off
Option Explicit On
Imports DB = iAddress.DBOLE
Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Friend Class FormFilterMailing2
    Inherits System.Windows.Forms.Form

    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Load keeps this page only when LastState is StateAfterSort; in every other state Load
    ''' removes it.
    ''' </summary>
    Public WithEvents _SSTab1_TabPage8 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Load sets the caption for the current country mode; CmdExcludePostSort_Click runs
    ''' ExcludePostSortUncoded only while this is checked.
    ''' </summary>
    Public WithEvents chkPostSortUncoded As System.Windows.Forms.CheckBox
    Public WithEvents cmdExcludePostSort As System.Windows.Forms.Button

    ''' <summary>
    ''' Refuses to run without a loaded job, fills the combos and lists, removes tabs by program
    ''' state and country mode, and then reselects the last tab by its key.
    ''' </summary>
    Private Sub FormFilterMailing2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call UpdateCaptions(Me)

        txtSQLLabel.Text = Lt("Enter an SQL WHERE clause into the box for an expert exclude.") + Environment.NewLine +
                              Lt("SQL Operators [=, <, >, <>, is null, not, and, or]") + Environment.NewLine +
                              Lt("Text Example = 'Text'     Number Example = 123      Wildcard = * (only with like operator)")

        ' Each opening of the form starts with rows where mergefile = -1 protected, until
        ' chkFilterSeeds is ticked.
        filterSeeds = False

        ' If this changes the index, CmbSort_SelectedIndexChanged runs PopulateList before the job
        ' check below.
        cmbSort.SelectedIndex = 0

        ' Return matters because Close does not stop this handler, and the setup below needs a
        ' loaded job.
        If Not ImpFile.jobLoaded Then
            Beep()
            MsgBox(Lt("No Job Loaded To Filter!"), MsgBoxStyle.Exclamation, Lt("No Files Opened"))
            Me.Close()
            Return
        End If

        Me.Enabled = True

        Call SetRandomSelectLabel()

        Call ComboColumnNamesInitalize()
        Call OperatorInitialize()
        Call PopulateList()
        PopulateColumns()

        ' After the sort, pages 0 through 7 go and page 8 (post-sort exclude) stays. Before the
        ' sort, page 8 goes, and page 7 stays only in CA_DB mode.
        If ImpFile.LastState = modSetProgramState.StateAfterSort Then
            Call RemovePage("_SSTab1_TabPage0")
            Call RemovePage("_SSTab1_TabPage1")
            Call RemovePage("_SSTab1_TabPage2")
            Call RemovePage("_SSTab1_TabPage3")
            Call RemovePage("_SSTab1_TabPage4")
            Call RemovePage("_SSTab1_TabPage5")
            Call RemovePage("_SSTab1_TabPage6")
            Call RemovePage("_SSTab1_TabPage7")
        Else
            If Not ImpFile.currentCountryMode = "CA_DB" Then
                Call RemovePage("_SSTab1_TabPage7")
            End If
            Call RemovePage("_SSTab1_TabPage8")
        End If

        ' Only these three modes change the labels; any other mode keeps the designer captions and
        ' frame visibility.
        Select Case ImpFile.currentCountryMode
            Case "CA_DB", "INT_DB"
                frameUSZipFilter.Visible = False
                frameCAPCFilter.Visible = True
                Label2.Text = Lt("Filter Province")
                chkFuncoded.Enabled = True
                chkPC.Text = Lt("Postal / ZIP")
                chkProvince.Text = Lt("Province")
                chkFUS.Visible = True
                chkFCA.Visible = False
                chkFCA.Checked = False
                chkPostSortUncoded.Text = Lt("Uncoded / Invalid PC")
            Case "US_DB"
                frameCAPCFilter.Visible = False
                frameUSZipFilter.Visible = True
                Label2.Text = Lt("Filter State")
                chkFuncoded.Enabled = False
                chkPC.Text = Lt("Zipcode")
                chkProvince.Text = Lt("State")
                chkFUS.Visible = False
                chkFUS.Checked = False
                chkFCA.Visible = True
                chkPostSortUncoded.Text = Lt("Uncoded / Invalid Zip")
        End Select

        Call RemovePage("_SSTab1_TabPage5")
        SSTab1.Enabled = True

        ' IndexOfKey returns -1 when the remembered page was removed above, so the default
        ' selection is left alone.
        If SSTab1.TabPages.IndexOfKey(holdPageName) > -1 Then
            SSTab1.SelectedIndex = SSTab1.TabPages.IndexOfKey(holdPageName)
            SSTab1.SelectedTab.Show()
        End If
    End Sub

    ''' <summary>
    ''' Ticking the foreign box enables and checks its sub-boxes: CA in US mode, US in other modes,
    ''' plus UK and unknown. Unticking clears and disables all four. The sub-box handlers below
    ''' clear this box again once all four are clear, which ends any back-and-forth.
    ''' </summary>
    Private Sub ChkFforeign_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFforeign.CheckStateChanged
        If chkFforeign.Checked Then
            chkFUK.Enabled = True
            chkFunknown.Enabled = True

            If (ImpFile.currentCountryMode = "US_DB") Then
                chkFCA.Enabled = True
                chkFCA.Checked = True
            Else
                chkFUS.Enabled = True
                chkFUS.Checked = True
            End If

            chkFUK.Checked = True
            chkFunknown.Checked = True
        Else
            chkFUS.Checked = False
            chkFUK.Checked = False
            chkFunknown.Checked = False
            chkFCA.Checked = False
            chkFCA.Enabled = False
            chkFUS.Enabled = False
            chkFUK.Enabled = False
            chkFunknown.Enabled = False
        End If
    End Sub

    Private Sub ChkFilterSeeds_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFilterSeeds.CheckStateChanged
        ' Every exclude routine reads this flag to decide whether to add the "mergefile <> -1"
        ' guard.
        filterSeeds = chkFilterSeeds.Checked
    End Sub

    Private Sub ChkFUK_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFUK.CheckStateChanged
        ' This rule is the same in all four sub-box handlers: once none of CA, US, UK or unknown
        ' is checked, the master foreign box is cleared, and its handler then disables all four.
        If chkFCA.Checked = False AndAlso chkFUS.Checked = False AndAlso chkFUK.Checked = False AndAlso chkFunknown.Checked = False Then
            chkFforeign.Checked = False
        End If
    End Sub

    Private Sub ChkFunknown_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFunknown.CheckStateChanged
        If chkFCA.Checked = False AndAlso chkFUS.Checked = False AndAlso chkFUK.Checked = False AndAlso chkFunknown.Checked = False Then
            chkFforeign.Checked = False
        End If
    End Sub

    Private Sub ChkFUS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFUS.CheckStateChanged
        If chkFCA.Checked = False AndAlso chkFUS.Checked = False AndAlso chkFUK.Checked = False AndAlso chkFunknown.Checked = False Then
            chkFforeign.Checked = False
        End If
    End Sub

    Private Sub Chkfca_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFCA.CheckStateChanged
        If chkFCA.Checked = False AndAlso chkFUS.Checked = False AndAlso chkFUK.Checked = False AndAlso chkFunknown.Checked = False Then
            chkFforeign.Checked = False
        End If
    End Sub

    Private Sub CmbSort_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSort.SelectedIndexChanged
        PopulateList()
    End Sub

    Private Sub CmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click
        ' Only excludelist is emptied and nothing is copied back to addlist, so the excluded rows
        ' are lost for good.
        If MsgBoxResult.Yes = MsgBox(Lt("This action will permanently remove currently filtered records, proceed?"), MsgBoxStyle.YesNo, Lt("Filter Mailing")) Then
            ImpFile.DbTemp.Execute("delete * from excludelist")
            Call SetNumFilteredLabel()
        End If
    End Sub

    Public Sub CmdCustomExcludePostal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCustomExcludePostal.Click
        Call NorvatraPCFilter()
    End Sub

    Private Sub CmdDone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDone.Click
        Call SetRecordCountADO(False)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds one condition of the form [field] operator value from the two combos and the value
    ''' box, then moves the matching rows to excludelist.
    ''' </summary>
    Private Sub CmdExcludeBasic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExcludeBasic.Click
        On Error GoTo err_cmdExcludeBasic_Click

        Dim strSQLQuery As String

        lblCustomExcludeInformation.Text = ""
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' IS NULL and IS NOT NULL take no operand, so the value box is ignored for them.
        If cmbOperators.Text.ToUpper().Equals("IS NULL") Or cmbOperators.Text.ToUpper().Equals("IS NOT NULL") Then
            strSQLQuery = Trim("[" & cmbFieldNames.Text & "] " & cmbOperators.Text)
        Else
            ' A field name that Rstemp does not have raises an error here, which jumps to the
            ' handler below. Numeric fields get the value unquoted; for example, field Count,
            ' operator > and value 5 give "[Count] > 5".
            If DBADO.IsColumnNumeric(ImpFile.Rstemp.Fields(cmbFieldNames.Text).Type) Then
                If Not IsNumeric(txtExcludeValues.Text) Then
                    lblCustomExcludeInformation.Text = Lt("A non-numeric operation was requested on a numeric field, please change your field or your value.")
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                Else
                    strSQLQuery = Trim("[" & cmbFieldNames.Text & "] " & cmbOperators.Text & " " & txtExcludeValues.Text & "")
                End If

            Else
                ' Text values are quoted with their apostrophes doubled, so a city value of O'Neil
                ' becomes [city] = 'O''Neil'.
                strSQLQuery = Trim("[" & cmbFieldNames.Text & "] " & cmbOperators.Text & " '" & txtExcludeValues.Text.Replace("'", "''") & "'")
            End If
        End If

        If strSQLQuery <> "" Then
            ' The insert must come before the delete, or the rows would be gone before they were
            ' saved to excludelist.
            If filterSeeds Then
                ImpFile.DbTemp.Execute("insert into excludelist select * FROM addlist WHERE " & strSQLQuery)
                ImpFile.DbTemp.Execute("DELETE FROM addlist WHERE " & strSQLQuery)
            Else
                ImpFile.DbTemp.Execute("insert into excludelist select * FROM addlist WHERE " & strSQLQuery & " and mergefile <> -1")
                ImpFile.DbTemp.Execute("DELETE FROM addlist WHERE " & strSQLQuery & " and mergefile <> -1")
            End If
        End If

        Call PopulateList()
        Call SetRandomSelectLabel()

        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

err_cmdExcludeBasic_Click:

        ' The message always shows the DELETE form of the query, even when the insert was the
        ' statement that failed.
        MsgBox(Lt("SQL Query Failed: DELETE FROM addlist WHERE ") + strSQLQuery + Environment.NewLine +
                    Lt("NOTE: Text values must be enclosed in single quotes") + Environment.NewLine +
                    Lt("      Example 'iAddress'") + Environment.NewLine, MsgBoxStyle.OkOnly, "iAddress™")
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub CmdExcludeBlank_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExcludeBlank.Click
        DoExcludeBlanks()
    End Sub

    ''' <summary>
    ''' Each checked field adds "(field is null or field='') and", so a row is excluded only when
    ''' all selected fields are blank. US mode checks state and ZIP; other modes check prov and pc.
    ''' </summary>
    Public Sub DoExcludeBlanks()
        Dim fieldsToCheck As String = String.Empty

        If chkAdd1.Checked Then
            fieldsToCheck += " (add is null or add='') and"
        End If
        If chkAdd2.Checked Then
            fieldsToCheck += " (add2 is null or add2='') and"
        End If
        If chkCity.Checked Then
            fieldsToCheck += " (city is null or city='') and"
        End If
        If chkProvince.Checked Then
            If (ImpFile.currentCountryMode = "US_DB") Then
                fieldsToCheck += " (state is null or state='') and"
            Else
                fieldsToCheck += " (prov is null or prov='') and"
            End If
        End If
        If chkPC.Checked Then
            If (ImpFile.currentCountryMode = "US_DB") Then
                fieldsToCheck += " (ZIP is null or ZIP='') and"
            Else
                fieldsToCheck += " (pc is null or pc='') and"
            End If
        End If

        If String.IsNullOrWhiteSpace(fieldsToCheck) Then
            MsgBox(Lt("You must select at least one field to check for blank lines"), MsgBoxStyle.OkOnly, Text)
            Exit Sub
        Else
            ' Cuts the trailing "and"; for example, " (city is null or city='') and" becomes "
            ' (city is null or city='') " before it is passed on.
            fieldsToCheck = fieldsToCheck.Substring(0, Len(fieldsToCheck) - 3)
            Call ExcludeByQuery(fieldsToCheck)
        End If
    End Sub

    ''' <summary>
    ''' Shared runner for condition-based excludes: it copies the matching rows to excludelist,
    ''' deletes them from addlist and refreshes the display. The argument is passed ByRef but is not
    ''' changed.
    ''' </summary>
    Public Sub ExcludeByQuery(ByRef fieldsToCheck As String)
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the long-running statements start.
            Application.DoEvents()

            If filterSeeds Then
                ImpFile.DbTemp.Execute("insert into excludelist select * FROM addlist WHERE " & fieldsToCheck)
                ImpFile.DbTemp.Execute("delete from addlist where " & fieldsToCheck)
            Else
                ' The caller's condition is wrapped in parentheses so that an OR list such as
                ' "Valid='U' or Valid='V'" is fully grouped before "and mergefile <> -1" is
                ' applied.
                ImpFile.DbTemp.Execute("insert into excludelist select * FROM addlist WHERE (" & fieldsToCheck & ") and mergefile <> -1")
                ImpFile.DbTemp.Execute("delete from addlist where (" & fieldsToCheck & ") and mergefile <> -1")
            End If

            Call PopulateList()
            Call SetRandomSelectLabel()
        Catch ex As Exception
            GenericException(ex, "IADD:2004", Lt("Failed to exclude by query"))
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub CmdCustomAddPostal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCustomAddPostal.Click
        ' The postal code is uppercased, its apostrophes are doubled, and it is stored in
        ' PostalFilter.mdb under the data path. Using closes that connection before SwitchTabIndex
        ' runs.
        Using adb As New DBOLE(AddDirSep(GetDataPath()) & "PostalFilter.mdb", DB.DatabaseTypeEnum.Access2000, DB.OpenModeEnum.READ, False, "")
            adb.Execute("insert into postalFilter (postalCode) values ('" & txtAddPostal.Text.ToUpper().Replace("'", "''") & "')")
            txtAddPostal.Text = ""
        End Using
        Call SwitchTabIndex()
    End Sub

    Private Sub CmdCustomAddCountProvince_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCustomAddCountProvince.Click
        Using adb As New DBOLE(AddDirSep(GetDataPath()) & "PostalFilter.mdb", DB.DatabaseTypeEnum.Access2000, DB.OpenModeEnum.READ, False, "")
            ' The count goes into the SQL unquoted, so it must parse as an Integer. Exit Sub
            ' inside Using still disposes the connection.
            If Not Integer.TryParse(txtCountDupe.Text, Nothing) Then
                MsgBox(Lt("Value entered must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
                txtCountDupe.Focus()
                Exit Sub
            End If
            adb.Execute("insert into CountProvinceFilter (Province, Count) values ('" & txtCountProvince.Text.ToUpper().Replace("'", "''") & "'," & txtCountDupe.Text & ")")
            txtCountProvince.Text = String.Empty
            txtCountDupe.Text = String.Empty
        End Using
        Call SwitchTabIndex()
    End Sub

    Private Sub CmdCustomRemovePostal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCustomRemovePostal.Click
        If lstCustomFilterPostal.SelectedIndex <> -1 Then
            Using adb As New DBOLE(AddDirSep(GetDataPath()) & "PostalFilter.mdb", DB.DatabaseTypeEnum.Access2000, DB.OpenModeEnum.READ, False, "")
                ' The selected list text is used as the postal code to delete, so the delete
                ' removes every stored row with exactly that code.
                adb.Execute("delete from postalFilter where postalCode='" & lstCustomFilterPostal.Items.Item(lstCustomFilterPostal.SelectedIndex).ToString().Replace("'", "''") & "'")
                txtAddPostal.Text = String.Empty
            End Using
            Call SwitchTabIndex()
            PopulateList()
            SetRandomSelectLabel()
        End If
    End Sub

    Private Sub CmdCustomRemoveCountProvince_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCustomRemoveCountProvince.Click
        Dim countPosition As Integer
        Dim strCount, strProvince As String
        If lstCustomFilterProvince.SelectedIndex <> -1 AndAlso lstCustomFilterProvince.GetSelected(lstCustomFilterProvince.SelectedIndex) Then
            ' List items have the form count<TAB>province; InStr is 1-based. For "3<TAB>ON",
            ' countPosition is 2, Substring(0, 1) gives "3" and Mid(…, 3) gives "ON".
            countPosition = InStr(lstCustomFilterProvince.Items.Item(lstCustomFilterProvince.SelectedIndex).ToString(), vbTab)
            strCount = lstCustomFilterProvince.Items.Item(lstCustomFilterProvince.SelectedIndex).ToString().Substring(0, countPosition - 1)
            strProvince = Mid(lstCustomFilterProvince.Items.Item(lstCustomFilterProvince.SelectedIndex).ToString(), countPosition + 1)
            Using adb As New DBOLE(AddDirSep(GetDataPath()) & "PostalFilter.mdb", DB.DatabaseTypeEnum.Access2000, DB.OpenModeEnum.READ, False, "")
                ' Both province and count must match, so only that one filter entry is removed.
                adb.Execute("delete from CountProvinceFilter where province='" & strProvince.Replace("'", "''") & "' and count=" & strCount)
                txtCountProvince.Text = String.Empty
                txtCountDupe.Text = String.Empty
            End Using
            Call SwitchTabIndex()
            PopulateList()
            SetRandomSelectLabel()
        End If
    End Sub

    ''' <summary>
    ''' For each count/province entry, excludes every duplicate group in that state or province that
    ''' has at least the given number of members. The group numbers come from a prior duplicate
    ''' extraction.
    ''' </summary>
    Private Sub CmdCustomExcludeCountProvince_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCustomExcludeCountProvince.Click
        Dim query, strFieldName, strFieldValue As String
        Dim countPosition As Integer

        If HasDupesBeenRun() = False Then
            query = Lt("No Duplicates exist. Duplicate Extraction needs to be done before we can preform the exclude.")
            MsgBox(query, MsgBoxStyle.OkOnly, "iAddress™")
        End If

        ' Items are processed from last to first. Each ExcludeByQuery call runs its own insert and
        ' delete and refreshes the display.
        For i As Integer = lstCustomFilterProvince.Items.Count To 1 Step -1
            Dim itemText As String
            itemText = lstCustomFilterProvince.Items(i - 1).ToString()
            countPosition = InStr(itemText, vbTab)
            strFieldValue = itemText.Substring(0, countPosition - 1)
            strFieldName = Mid(itemText, countPosition + 1)
            If ImpFile.currentCountryMode = "US_DB" Then
                ' For the entry "3<TAB>ON", this becomes: dupes in (SELECT Dupes … where
                ' addlist.state='ON' GROUP BY Dupes HAVING Count(iAddressID)>=3 AND Dupes>0).
                ' Group numbers of 0 or below never qualify.
                query = "dupes in (SELECT Dupes From addlist where addlist.state='" + strFieldName.Replace("'", "''") + "'" & " GROUP BY addlist.Dupes HAVING Count(addlist.iAddressID)>=" & strFieldValue & " AND addlist.Dupes>0)"
                ExcludeByQuery(query)
            Else
                query = "dupes in (SELECT Dupes From addlist where addlist.prov='" + strFieldName.Replace("'", "''") + "'" & " GROUP BY addlist.Dupes HAVING Count(addlist.iAddressID)>=" & strFieldValue & " AND addlist.Dupes>0)"
                ExcludeByQuery(query)
            End If
        Next

    End Sub

    Public Sub CmdExcludeExpert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExcludeExpert.Click
        Call ExcludeExpert()
    End Sub

    ''' <summary>
    ''' Runs the user's free-form WHERE clause: wildcards are translated, a WHERE keyword is added
    ''' if missing, and the matching rows are moved to excludelist.
    ''' </summary>
    Public Sub ExcludeExpert()
        Dim strSQL As String = String.Empty

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' * becomes % and ? becomes _ across the whole text, including inside quoted values;
            ' for example, city like 'Tor*' becomes city like 'Tor%'.
            strSQL = TxtExpertValue.Text.Replace("*"c, "%"c).Replace("?"c, "_"c).Trim()

            ' InStr = 1 means the text already begins with "WHERE ". Text that is empty after Trim
            ' stays empty, so no query runs, but the display is still refreshed.
            If (strSQL.Trim().Length > 0 And Not InStr(strSQL.ToUpper(), "WHERE ") = 1) Then
                strSQL = "WHERE " + strSQL
            End If

            If strSQL <> "" Then
                If filterSeeds Then
                    ImpFile.DbTemp.Execute("insert into excludelist select * FROM addlist " & strSQL)
                    ImpFile.DbTemp.Execute("DELETE FROM addlist " & strSQL)
                Else
                    ImpFile.DbTemp.Execute("insert into excludelist select * FROM addlist " & strSQL & " and mergefile <> -1")
                    ImpFile.DbTemp.Execute("DELETE FROM addlist " & strSQL & " and mergefile <> -1")
                End If
            End If

            Call PopulateList()
            Call SetRandomSelectLabel()

        Catch ex As Exception
            MsgBox(Lt("SQL Query Failed:") + Le(" DELETE FROM addlist ") + strSQL + Environment.NewLine +
                        Lt("NOTE: Text values must be enclosed in single quotes") + Environment.NewLine +
                        Lt("      Example 'iAddress'") + Environment.NewLine, MsgBoxStyle.OkOnly, "iAddress™")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Sub CmdExcludeIntelligent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExcludeIntelligent.Click
        Call ExcludeIntelligent()
    End Sub

    ''' <summary>
    ''' Closes the ADO connection so the work database can be opened read-write through DBOLE. It
    ''' then runs the postal step that fits the country mode, followed by the city, address-type and
    ''' province steps, all collecting into one ExcludeResults.
    ''' </summary>
    Public Sub ExcludeIntelligent()
        Dim er As New ExcludeResults()
        Dim needReopen As Boolean

        Try
            ' CloseADO's result decides whether the Finally block reopens the connection. The
            ' connection is reopened even if a step throws.
            needReopen = ImpFile.CloseADO()

            Using workDb As New DBOLE(ImpFile.WorkName, DB.DatabaseTypeEnum.Accdb, DB.OpenModeEnum.READWRITE, False, "")
                Select Case ImpFile.currentCountryMode
                    Case "CA_DB", "INT_DB"
                        ExcludeFSA(workDb, er)
                    Case "US_DB"
                        ExcludePCZip(workDb, er)
                End Select

                ExcludeCity(workDb, er)

                ExcludeAddType(workDb, er)

                ExcludeProvinces(workDb, er)
            End Using
        Finally
            If needReopen Then
                ImpFile.OpenADO()
            End If
        End Try

        Call PopulateList()
        Call SetRandomSelectLabel()
    End Sub

    ''' <summary>
    ''' Thins Rstemp toward the requested count in passes with block sizes 10,000,000, 1,000,000 and
    ''' so on down to 10. Each pass that applies deletes part of every block, and any surplus left
    ''' at the end is deleted from the front.
    ''' </summary>
    Private Sub CmdRandomSelection_old_Click()
        Dim totalRecords As Integer = 10000000
        Dim keptrecords As Integer
        Dim recordstodelete As Long
        Dim intX As Integer
        Dim Y As Long

        If Not IsNumeric(txtNumberOfRecords.Text) Then
            MsgBox(Lt("Value entered must be numeric"), MsgBoxStyle.OkOnly, "iAddress™")
            txtNumberOfRecords.Focus()
            Exit Sub
        Else
            keptrecords = txtNumberOfRecords.Text
        End If

        If keptrecords > ImpFile.recordcount Then
            MsgBox(Lt("Value provided larger then the number of records in the database"), MsgBoxStyle.OkOnly, "iAddress™")
            Exit Sub
        End If

        Do While totalRecords > 1
            If totalRecords < ImpFile.recordcount Then
                Y = ImpFile.recordcount
                recordstodelete = ImpFile.recordcount - keptrecords
                intX = (recordstodelete / ImpFile.recordcount) * totalRecords

                MsgBox(Le("rec=") & ImpFile.recordcount & Le(" del=") & recordstodelete & Le(" i=") & intX, MsgBoxStyle.OkOnly, "iAddress™") ' Debug message

                If intX > 0 Then
                    ImpFile.Rstemp.MoveFirst()
                    intX = totalRecords - intX
                    For j As Long = 1 To Y
                        If j Mod totalRecords > intX Then
                            ImpFile.Rstemp.Delete()
                        End If
                        ImpFile.Rstemp.MoveNext()
                    Next
                End If
            End If
            ' Under Option Strict Off, the Double quotient is converted back to Integer. The loop
            ' stops once the block size reaches 1.
            totalRecords = totalRecords / 10
        Loop

        recordstodelete = ImpFile.recordcount - keptrecords

        If recordstodelete > 0 Then
            ImpFile.Rstemp.MoveFirst()
            For j As Long = recordstodelete To 1 Step -1
                ImpFile.Rstemp.Delete()
                ImpFile.Rstemp.MoveNext()
            Next
        End If

        SetRandomSelectLabel()
    End Sub

    ''' <summary>
    ''' Each checked option adds " or condition", so a row is excluded when any chosen option
    ''' matches. The foreign sub-options count only while the master foreign box is ticked.
    ''' </summary>
    Private Sub CmdExcludeRecordType_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExcludeRecordType.Click
        Dim fieldsToCheck As String = String.Empty

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Call DisableControls()

            ' Fields with known records
            If chkFuncorrectable.Checked Then fieldsToCheck += " or Valid='U'"
            If chkFquestionable.Checked Then fieldsToCheck += " or left(iAddStatus, 1) = 'Q' or mid(iAddStatus, 4,1) = 'Q'"
            If chkFCorrected.Checked Then fieldsToCheck += " or Valid='C'"
            If chkFvalid.Checked Then fieldsToCheck += " or Valid='V'"

            ' International Records
            If chkFforeign.Checked Then
                If chkFCA.Checked Then fieldsToCheck += " or ucase(Country)='CA'"
                If chkFUS.Checked Then fieldsToCheck += " or ucase(Country)='US'"
                If chkFUK.Checked Then fieldsToCheck += " or ucase(Country)='UK'"
                ' Unknown means Valid='G', or a country that is not CA, CAN, CANADA, US or UK,
                ' compared in upper case.
                If chkFunknown.Checked Then fieldsToCheck += " or (Valid='G' or (ucase(Country)<>'CA' and ucase(Country)<>'CAN' and ucase(Country) <>'CANADA' and ucase(Country)<>'US' and ucase(Country)<>'UK'))"
            End If

            ' Remove the " or " that was put on the beginning of our string
            If Not fieldsToCheck = "" Then
                ' Mid from position 4 drops the leading " or"; for example, " or Valid='U' or
                ' Valid='V'" becomes " Valid='U' or Valid='V'".
                fieldsToCheck = Mid(fieldsToCheck, 4)
                Call ExcludeByQuery(fieldsToCheck)
            End If

            ' Check if they want to filter away Uncoded PC bad records
            If chkFuncoded.Checked Then
                ' The uncoded-postal-code exclude is a separate step that runs after the
                ' query-based exclude, and only when its box is checked.
                Call ExcludeInvalidPC()
            End If

            ' Controls are re-enabled on both the success path and the error path, because
            ' DisableControls ran first.
            Call ReEnableControls()
            Call SetRandomSelectLabel()
        Catch ex As Exception
            GenericException(ex, Le("IADD:2051"), Lt("Failed to exclude by record type"))
            Call ReEnableControls()
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handles the post-sort tab, where the only option is uncoded or invalid postal codes. It uses
    ''' the same error code and message as the record-type exclude.
    ''' </summary>
    Private Sub CmdExcludePostSort_Click(sender As Object, e As EventArgs) Handles cmdExcludePostSort.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Call DisableControls()

            If chkPostSortUncoded.Checked Then
                ExcludePostSortUncoded()
            End If

            Call ReEnableControls()
            Call SetRandomSelectLabel()
        Catch ex As Exception
            GenericException(ex, Le("IADD:2051"), Lt("Failed to exclude by record type"))
            Call ReEnableControls()
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Export and extra-character replacement are handled by DoExport and DoExtraCharReplace; these
    ''' handlers only connect the buttons to them.
    ''' </summary>
    Private Sub CmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
        DoExport()
    End Sub

    Private Sub CmdExtraCharReplace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExtraCharReplace.Click
        DoExtraCharReplace()
    End Sub

End Class
