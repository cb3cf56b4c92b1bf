' Shows a modal grid of NCOA results for the current job and applies or purges them. DoView fills
' the view selector from the columns present in ImpFile.Rstemp, and each selection change runs
' LoadNewRecordset, which builds a SELECT over NCOAupdate or addlist, relabels cmdUpdate and binds
' the result through LoadData. The update and apply-all buttons release the ADO connection, open a
' read-write DBOLE on the job database and call ApplyChanges or a purge function, each of which
' returns a message string; afterwards the prior ADO state comes back, Recorrect runs and the grid
' reloads. Purges copy rows into a purged* table before deleting them, and that table's presence
' blocks a repeat purge. Applied NCOAupdate rows have their leading U replaced by A, which drops
' them out of the U-prefixed filters, and Option Compare Text makes the caption comparisons
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports iAddress.EnumExtension
Imports iAddress.modMain
Imports iAddressCAD.modGlobals
Friend Class FormNCOAview2
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Captions of the four views. They are the combobox items and also the keys that
	''' LoadNewRecordset and CmdUpdate_Click compare against, so all three places must see the same
	''' text.
	''' </summary>
	Dim MVUP_NCOACHANGES As String = Lt("View NCOA Changes")
	Dim MVUP_NCOANIXIES As String = Lt("View Nixie Records")
    Dim MVUP_DNMCODES As String = Lt("View DNM Records")
    Dim MVUP_DECEASED As String = Lt("View Deceased Records")
	
	
	Public Sub DoView(ByRef forceDisplay As Boolean)
		
		' Recomputed on each call, so the items added below and the later comparisons use the Lt
		' results current at this point, not those from when the form was constructed.
		MVUP_NCOACHANGES = Lt("View NCOA Changes")
		MVUP_NCOANIXIES = Lt("View Nixie Records")
        MVUP_DNMCODES = Lt("View DNM Records")
        MVUP_DECEASED = Lt("View Deceased Records")

        'populate the combobox
        cmbViewRecords.Items.Clear()
		cmbViewRecords.Items.Add(MVUP_NCOACHANGES)
		cmbViewRecords.Items.Add(MVUP_NCOANIXIES)
        ' The DNM and deceased views are offered only when the current recordset has the code
        ' column their queries filter on. The first two views are always listed.
        If ImpFile.Rstemp.DoesColumnExistInRecordset("DNM_CODES") Then
            cmbViewRecords.Items.Add(MVUP_DNMCODES)
        End If
        If ImpFile.Rstemp.DoesColumnExistInRecordset("MVUP_CODES") Then
            cmbViewRecords.Items.Add(MVUP_DECEASED)
        End If
        ' VB's And does not short-circuit, so SelectAppropriateDisplay always runs and sets the
        ' selection, even when NCOAupdate is missing. That fires SelectedIndexChanged, and a first
        ' load, when the index changes. Because it returns True, only the table's existence
        ' decides whether the dialog opens. LoadNewRecordset then reloads the grid before
        ' ShowDialog shows the form modally over the main menu.
        If ImpFile.DbTemp.DoesTableExist("NCOAupdate") And (SelectAppropriateDisplay() Or forceDisplay) Then
            LoadNewRecordset()
            Me.ShowDialog(GetFormMainMenu)
        End If
	End Sub
	
	''' <summary>
	''' Always returns True; its real effect is selecting the NCOA changes view. GetComboBoxIndex
	''' looks up the item matching Lt applied to the stored caption.
	''' </summary>
	Private Function SelectAppropriateDisplay() As Boolean
		SelectAppropriateDisplay = True
        cmbViewRecords.SelectedIndex = GetComboBoxIndex(cmbViewRecords, Lt(MVUP_NCOACHANGES))
	End Function

    ''' <summary>
    ''' Builds the same four views as LoadNewRecordset, but decides optional columns by checking the
    ''' addlist or NCOAupdate schema through db. Columns such as ORIGADD, ORIGCITY, ADD and CITY are
    ''' included unconditionally, and the query itself runs on ImpFile.DbTemp.
    ''' </summary>
    Private Sub LoadNewRecordsetOle(ByRef db As DBOLE)
        ' With no views listed there is nothing to query. Otherwise a missing selection falls back
        ' to the first item, which is the NCOA changes view.
        If cmbViewRecords.Items.Count = 0 Then Exit Sub
        If cmbViewRecords.SelectedItem Is Nothing Then
            cmbViewRecords.SelectedItem = cmbViewRecords.Items(0)
        End If
        Dim sqlStr As String
        ' Each Case compares the item against Lt of a caption. Any other text, including the NCOA
        ' changes caption, goes to Case Else.
        Select Case CStr(cmbViewRecords.SelectedItem)
            Case Lt(MVUP_DECEASED)
                sqlStr = "SELECT [iAddressID], [MVUP_CODES], "
                If db.DoesFieldExist("addlist", "FNAM") Then sqlStr &= "[FNAM], "
                If db.DoesFieldExist("addlist", "LNAM") Then sqlStr &= "[LNAM], "
                If db.DoesFieldExist("addlist", "NAME1") Then sqlStr &= "[NAME1], "
                If db.DoesFieldExist("addlist", "NAME2") Then sqlStr &= "[NAME2], "
                If db.DoesFieldExist("addlist", "NAME3") Then sqlStr &= "[NAME3], "
                sqlStr &= "[ORIGADD], "
                If db.DoesFieldExist("addlist", "ORIGADD2") Then sqlStr &= "[ORIGADD2], "
                sqlStr &= "[ORIGCITY], [ORIGPC], [ORIGPROV], "
                If db.DoesFieldExist("addlist", "ORIGCNTRY") Then sqlStr &= "[ORIGCNTRY], "
                sqlStr &= "[ADD], "
                If db.DoesFieldExist("addlist", "ADD2") Then sqlStr &= "[ADD2], "
                ' Deceased rows are those whose MVUP_CODES contains UD anywhere (INSTR > 0) and is
                ' not exactly UM or NM. A null code fails the <> tests and is not listed.
                sqlStr &= "[CITY], [PC], [PROV], [COUNTRY] FROM addlist WHERE MVUP_CODES <> 'UM' AND MVUP_CODES <> 'NM' AND INSTR(MVUP_CODES,'UD') > 0"
                cmdUpdate.Text = Lt("Purge deceased records")
            Case Lt(MVUP_DNMCODES)
                sqlStr = "SELECT [iAddressID], [DNM_CODES], "
                If db.DoesFieldExist("addlist", "FNAM") Then sqlStr &= "[FNAM], "
                If db.DoesFieldExist("addlist", "LNAM") Then sqlStr &= "[LNAM], "
                If db.DoesFieldExist("addlist", "NAME1") Then sqlStr &= "[NAME1], "
                If db.DoesFieldExist("addlist", "NAME2") Then sqlStr &= "[NAME2], "
                If db.DoesFieldExist("addlist", "NAME3") Then sqlStr &= "[NAME3], "
                sqlStr &= "[ORIGADD], "
                If db.DoesFieldExist("addlist", "ORIGADD2") Then sqlStr &= "[ORIGADD2], "
                sqlStr &= "[ORIGCITY], [ORIGPC], [ORIGPROV], "
                If db.DoesFieldExist("addlist", "ORIGCNTRY") Then sqlStr &= "[ORIGCNTRY], "
                sqlStr &= "[ADD], "
                If db.DoesFieldExist("addlist", "ADD2") Then sqlStr &= "[ADD2], "
                sqlStr &= "[CITY], [PC], [PROV], [COUNTRY] FROM addlist WHERE DNM_CODES <> 'UM' AND DNM_CODES <> 'NM'"
                cmdUpdate.Text = Lt("Purge ""Do Not Mail"" records")
            Case Lt(MVUP_NCOANIXIES)
                sqlStr = "SELECT [IAddressID], [NCOA], "
                If db.DoesFieldExist("NCOAupdate", "ORIGFIRM_NAME") Then sqlStr &= "[ORIGFIRM_NAME], "
                If db.DoesFieldExist("NCOAupdate", "ORIGFNAM") Then sqlStr &= "[ORIGFNAM], "
                If db.DoesFieldExist("NCOAupdate", "ORIGLNAM") Then sqlStr &= "[ORIGLNAM], "
                If db.DoesFieldExist("NCOAupdate", "ORIGNAME1") Then sqlStr &= "[ORIGNAME1], "
                If db.DoesFieldExist("NCOAupdate", "ORIGNAME2") Then sqlStr &= "[ORIGNAME2], "
                If db.DoesFieldExist("NCOAupdate", "ORIGNAME3") Then sqlStr &= "[ORIGNAME3], "
                sqlStr &= "[ORIGADD], [ORIGADD2], [ORIGCITY], [ORIGPC], [ORIGPROV], [ORIGCNTRY], "
                If db.DoesFieldExist("NCOAupdate", "CORRFNAM") Then sqlStr &= "[CORRFNAM], "
                If db.DoesFieldExist("NCOAupdate", "CORRLNAM") Then sqlStr &= "[CORRLNAM], "
                If db.DoesFieldExist("NCOAupdate", "CORRNAME1") Then sqlStr &= "[CORRNAME1], "
                If db.DoesFieldExist("NCOAupdate", "CORRNAME2") Then sqlStr &= "[CORRNAME2], "
                If db.DoesFieldExist("NCOAupdate", "CORRNAME3") Then sqlStr &= "[CORRNAME3], "
                ' Only NCOAupdate rows whose code begins with UN are shown; that is the prefix
                ' PurgeNixies removes when treatEstateAsNixie is off.
                sqlStr &= "[CORRADD], [CORRADD2], [CORRCITY], [CORRPC], [CORRPROV], [CORRCNTRY] FROM NCOAupdate WHERE left(NCOA,2) = 'UN'"
                cmdUpdate.Text = Lt("Purge NCOA nixie records")
            Case Else
                ' The changes view shows every column of rows starting with UB, UF or UI. These
                ' are the same prefixes ApplyChangesUS and ApplyChangesPoCad process.
                sqlStr = "SELECT * FROM NCOAupdate WHERE (left(NCOA,2)='UB' or left(NCOA,2)='UF' or left(NCOA,2)='UI')"
                cmdUpdate.Text = Lt("Apply NCOA Match Updates")
        End Select
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Any query or binding error is swallowed by the Catch and the grid stays as it was.
            ' Finally still restores the cursor.
            Dim sqlDt As DataTable = ImpFile.DbTemp.GetDataTable(sqlStr)
            LoadData(sqlDt)
        Catch ex As Exception
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid for the selected view. Optional columns are chosen by what exists in
    ''' ImpFile.Rstemp for the addlist views, or in a full NCOAupdate read for the nixie view. The
    ''' bracketed names are joined with commas into the SELECT list, and cmdUpdate's caption is set
    ''' to that view's action.
    ''' </summary>
    Private Sub LoadNewRecordset()
        If cmbViewRecords.Items.Count = 0 Then Exit Sub
        If cmbViewRecords.SelectedItem Is Nothing Then
            cmbViewRecords.SelectedItem = cmbViewRecords.Items(0)
        End If
        Try
            Dim sqlStr As String
            Me.Cursor = Cursors.WaitCursor


            Select Case CStr(cmbViewRecords.SelectedItem)
                Case Lt(MVUP_DECEASED)

                    ' IAddressID and the code column are always selected; every other column is
                    ' added only if present, so both the ZIP/STATE and the PC/PROV layouts work.
                    ' For example, with FNAM, ADD and CITY present the list becomes
                    ' [IAddressID],[MVUP_CODES],[FNAM],[ADD],[CITY].
                    Dim colList As New List(Of String) From {"[IAddressID]", "[MVUP_CODES]"}
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("FNAM") Then colList.Add("[FNAM]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("LNAM") Then colList.Add("[LNAM]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("NAME1") Then colList.Add("[NAME1]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("NAME2") Then colList.Add("[NAME2]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("NAME3") Then colList.Add("[NAME3]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGADD") Then colList.Add("[ORIGADD]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGADD2") Then colList.Add("[ORIGADD2]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGCITY") Then colList.Add("[ORIGCITY]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGPC") Then colList.Add("[ORIGPC]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGZIP") Then colList.Add("[ORIGZIP]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGPROV") Then colList.Add("[ORIGPROV]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGSTATE") Then colList.Add("[ORIGSTATE]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGCNTRY") Then colList.Add("[ORIGCNTRY]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ADD") Then colList.Add("[ADD]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ADD2") Then colList.Add("[ADD2]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("CITY") Then colList.Add("[CITY]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("PC") Then colList.Add("[PC]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ZIP") Then colList.Add("[ZIP]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("PROV") Then colList.Add("[PROV]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("STATE") Then colList.Add("[STATE]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("COUNTRY") Then colList.Add("[COUNTRY]")

                    sqlStr = String.Format("SELECT {0} FROM addlist WHERE MVUP_CODES <> 'UM' AND MVUP_CODES <> 'NM' AND INSTR(MVUP_CODES,'UD') > 0", String.Join(",", colList))
                    cmdUpdate.Text = Lt("Purge deceased records")
                Case Lt(MVUP_DNMCODES)
                    ' Same column selection as the deceased view, keyed on DNM_CODES. Rows whose
                    ' code is exactly UM or NM are left out, and a null code fails both tests as
                    ' well.
                    Dim colList As New List(Of String) From {"[IAddressID]", "[DNM_CODES]"}
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("FNAM") Then colList.Add("[FNAM]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("LNAM") Then colList.Add("[LNAM]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("NAME1") Then colList.Add("[NAME1]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("NAME2") Then colList.Add("[NAME2]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("NAME3") Then colList.Add("[NAME3]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGADD") Then colList.Add("[ORIGADD]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGADD2") Then colList.Add("[ORIGADD2]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGCITY") Then colList.Add("[ORIGCITY]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGPC") Then colList.Add("[ORIGPC]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGZIP") Then colList.Add("[ORIGZIP]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGPROV") Then colList.Add("[ORIGPROV]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGSTATE") Then colList.Add("[ORIGSTATE]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ORIGCNTRY") Then colList.Add("[ORIGCNTRY]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ADD") Then colList.Add("[ADD]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ADD2") Then colList.Add("[ADD2]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("CITY") Then colList.Add("[CITY]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("PC") Then colList.Add("[PC]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("ZIP") Then colList.Add("[ZIP]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("PROV") Then colList.Add("[PROV]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("STATE") Then colList.Add("[STATE]")
                    If ImpFile.Rstemp.DoesColumnExistInRecordset("COUNTRY") Then colList.Add("[COUNTRY]")

                    sqlStr = String.Format("SELECT {0} FROM addlist WHERE DNM_CODES <> 'UM' AND DNM_CODES <> 'NM'", String.Join(",", colList))
                    cmdUpdate.Text = Lt("Purge ""Do Not Mail"" records")
                Case Lt(MVUP_NCOANIXIES)
                    ' Every NCOAupdate row is read only so its Columns can be tested. Using
                    ' disposes the table once the column list is built.
                    Using sqlDt As DataTable = ImpFile.DbTemp.GetDataTable("SELECT * FROM NCOAupdate")

                        Dim colList As New List(Of String) From {"[IAddressID]", "[NCOA]"}
                        If sqlDt.Columns.Contains("ORIGFIRM_NAME") Then colList.Add("[ORIGFIRM_NAME]")
                        If sqlDt.Columns.Contains("ORIGFNAM") Then colList.Add("[ORIGFNAM]")
                        If sqlDt.Columns.Contains("ORIGLNAM") Then colList.Add("[ORIGLNAM]")
                        If sqlDt.Columns.Contains("ORIGNAME1") Then colList.Add("[ORIGNAME1]")
                        If sqlDt.Columns.Contains("ORIGNAME2") Then colList.Add("[ORIGNAME2]")
                        If sqlDt.Columns.Contains("ORIGNAME3") Then colList.Add("[ORIGNAME3]")
                        If sqlDt.Columns.Contains("ORIGADD") Then colList.Add("[ORIGADD]")
                        If sqlDt.Columns.Contains("ORIGADD2") Then colList.Add("[ORIGADD2]")
                        If sqlDt.Columns.Contains("ORIGCITY") Then colList.Add("[ORIGCITY]")
                        If sqlDt.Columns.Contains("ORIGPC") Then colList.Add("[ORIGPC]")
                        If sqlDt.Columns.Contains("ORIGZIP") Then colList.Add("[ORIGZIP]")
                        If sqlDt.Columns.Contains("ORIGPROV") Then colList.Add("[ORIGPROV]")
                        If sqlDt.Columns.Contains("ORIGSTATE") Then colList.Add("[ORIGSTATE]")
                        If sqlDt.Columns.Contains("ORIGCNTRY") Then colList.Add("[ORIGCNTRY]")
                        If sqlDt.Columns.Contains("CORRFNAM") Then colList.Add("[CORRFNAM]")
                        If sqlDt.Columns.Contains("CORRLNAM") Then colList.Add("[CORRLNAM]")
                        If sqlDt.Columns.Contains("CORRNAME1") Then colList.Add("[CORRNAME1]")
                        If sqlDt.Columns.Contains("CORRNAME2") Then colList.Add("[CORRNAME2]")
                        If sqlDt.Columns.Contains("CORRNAME3") Then colList.Add("[CORRNAME3]")
                        If sqlDt.Columns.Contains("CORRADD") Then colList.Add("[CORRADD]")
                        If sqlDt.Columns.Contains("CORRADD2") Then colList.Add("[CORRADD2]")
                        If sqlDt.Columns.Contains("CORRCITY") Then colList.Add("[CORRCITY]")
                        If sqlDt.Columns.Contains("CORRPC") Then colList.Add("[CORRPC]")
                        If sqlDt.Columns.Contains("CORRZIP") Then colList.Add("[CORRZIP]")
                        If sqlDt.Columns.Contains("CORRPROV") Then colList.Add("[CORRPROV]")
                        If sqlDt.Columns.Contains("CORRSTATE") Then colList.Add("[CORRSTATE]")
                        If sqlDt.Columns.Contains("CORRCNTRY") Then colList.Add("[CORRCNTRY]")


                        ' Only the columns found above are listed, joined the same way as in the
                        ' addlist views.
                        sqlStr = String.Format("SELECT {0} FROM NCOAupdate WHERE left(NCOA,2) = 'UN'", String.Join(",", colList))
                    End Using
                    cmdUpdate.Text = Lt("Purge NCOA nixie records")
                Case Else
                    sqlStr = "Select * FROM NCOAupdate WHERE (left(NCOA,2)='UB' or left(NCOA,2)='UF' or left(NCOA,2)='UI')"
                    cmdUpdate.Text = Lt("Apply NCOA Match Updates")
            End Select
            ' Every branch assigns sqlStr, so this always has a statement to run. Failures here or
            ' above fall into the empty Catch and leave the grid unchanged.
            Dim resultDt As DataTable = ImpFile.DbTemp.GetDataTable(sqlStr)
            LoadData(resultDt)
        Catch ex As Exception
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
	
	''' <summary>
	''' Every selection change reloads the grid, including the one SelectAppropriateDisplay makes.
	''' </summary>
	Private Sub CmbViewRecords_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbViewRecords.SelectedIndexChanged
		LoadNewRecordset()
	End Sub
	
    ''' <summary>
    ''' Only US_DB goes to ApplyChangesUS; every other mode, CA_DB included, uses ApplyChangesPoCad.
    ''' The result is the message for the user, or empty under automation or after an error.
    ''' </summary>
    Function ApplyChanges(ByRef db As DBOLE) As String
        If ImpFile.currentCountryMode = "US_DB" Then
            Return ApplyChangesUS(db)
        Else
            Return ApplyChangesPoCad(db)
        End If
    End Function

    ''' <summary>
    ''' Copies the NCOA address of each pending row (prefix UF, UB or UI with Update='Y') into its
    ''' addlist row, marks both tables applied, then reruns US correction on the changed addresses.
    ''' jobLabel advances through NCOA: 3, 5 and 9, so GenericException reports the stage that
    ''' failed.
    ''' </summary>
    Function ApplyChangesUS(ByRef db As DBOLE) As String


        '// look first to make sure there are NCOA matches
        Dim jt As String = "NCOA: 3"
        Dim jobLabel As String = Lt(jt)
        Try

            ' Counted first so progress can be shown as a percentage of the rows the second reader
            ' returns.
            Dim matchesCount As Integer
            Using cmd As New OleDb.OleDbCommand("SELECT count(*) as cnt FROM NCOAupdate WHERE (left(NCOA,2)='UF' Or left(NCOA,2)='UB' Or left(NCOA,2)='UI') And Update='Y'", db.connection)

                Using rs = cmd.ExecuteReader
                    If rs.Read Then
                        matchesCount = FVI(rs, "cnt")
                    End If
                End Using
            End Using

            ' The reader stays open on db.connection while each row's UPDATE runs through
            ' db.Execute.
            Using cmd As New OleDb.OleDbCommand("SELECT * FROM NCOAupdate WHERE (left(NCOA,2)='UF' Or left(NCOA,2)='UB' Or left(NCOA,2)='UI') And Update='Y'", db.connection)
                Using rs = cmd.ExecuteReader
                    Dim numRecords As Integer = 0
                    Dim nowTime As Double = Now.ToOADate
                    Dim lastTime As Double = 0
                    Dim nc_address1 As String
                    Dim nc_address2 As String
                    Dim nc_city As String
                    Dim nc_state As String
                    Dim nc_zip As String
                    Dim nc_country As String
                    Dim iAddressID As String


                    SetPBar("")

                    While rs.Read

                        numRecords += 1
                        ' This is the number of whole seconds since the loop began. The status and
                        ' bar refresh only when that number changes, so at most once a second. For
                        ' example, at row 50 of 200 they show 50 / 200 * 100 = 25 percent.
                        If (DateDiff(DateInterval.Second, Date.FromOADate(nowTime), Now) <> lastTime) Then
                            lastTime = DateDiff(DateInterval.Second, Date.FromOADate(nowTime), Now)
                            UpdateBatchStatus("Updating NCOA records.", numRecords / matchesCount * 100, lastTime, numRecords, "")
                            GetFormMainMenu.ProgressBar.Value = CInt(numRecords / matchesCount * 100)
                        End If

                        ' The fields are read through FVS as strings; iAddressID stays text
                        ' because it is spliced straight into the WHERE clause.
                        nc_address1 = FVS(rs, "Ncoa_add1")
                        nc_address2 = FVS(rs, "Ncoa_add2")
                        nc_city = FVS(rs, "Ncoa_City")
                        nc_state = FVS(rs, "Ncoa_State")
                        nc_zip = FVS(rs, "Ncoa_ZIP")
                        nc_country = FVS(rs, "Ncoa_Cntry")
                        iAddressID = FVS(rs, "iAddressID")

                        ' Single quotes are doubled because the values go inside quoted SQL
                        ' literals: O'Hara becomes O''Hara, which the database stores as O'Hara.
                        nc_address1 = Replace(nc_address1, "'", "''")
                        nc_address2 = Replace(nc_address2, "'", "''")
                        nc_city = Replace(nc_city, "'", "''")
                        nc_state = Replace(nc_state, "'", "''")
                        nc_zip = Replace(nc_zip, "'", "''")
                        ' The country is passed through modStandardUtils.FindCountry before its
                        ' quotes are doubled.
                        nc_country = Replace(modStandardUtils.FindCountry(nc_country), "'", "''")


                        ' Joins addlist to NCOAupdate on iAddressID, limited to the one ID just
                        ' read, and writes the ZIP and STATE fields. The addlist NCOA code becomes
                        ' the NCOAupdate code with its first character replaced by A, so 'UFX'
                        ' becomes 'AFX'. Valid is cleared to null.
                        Dim fullUpdateSQL As String = _
                        "UPDATE addlist AS a, NCOAupdate AS n " & _
                        "SET a.[ADD] = '" & nc_address1 & "', " & _
                        "a.ADD2 = '" & nc_address2 & "', " & _
                        "a.CITY = '" & nc_city & "', " & _
                        "a.ZIP = '" & nc_zip & "', " & _
                        "a.STATE = '" & nc_state & "', " & _
                        "a.COUNTRY = '" & nc_country & "', " & _
                        "a.NCOA = 'A'+mid(n.NCOA,2), a.Valid = null " & _
                        "WHERE n.iAddressID = a.iAddressID and n.iAddressID=" & iAddressID


                        db.Execute(fullUpdateSQL)

                    End While
                End Using
            End Using

            jt = "NCOA: 5"
            jobLabel = Lt(jt)
            ' Marks the same NCOAupdate rows applied in one statement after the loop. From then on
            ' they no longer match the changes view, and a repeat of this method finds zero rows.
            db.Execute("update NCOAupdate set NCOA = 'A'+mid(NCOA,2) where (left(NCOA,2)='UF' or left(NCOA,2)='UB' or left(NCOA,2)='UI') and Update='Y'")

            '// make sure CASS does not think these records have been through since the address is changing
            If db.DoesTableExist("cassreport") Then
                db.Execute("delete from cassreport")
                modUSCorrection.USCorrectionRecordCount = 0
            End If
            ' This runs whether or not cassreport existed, always after the report rows are gone.
            ProcessUScorrection(False, Nothing, Nothing)

            jt = "NCOA: 9"
            jobLabel = Lt(jt)
            ' Under automation nothing is returned here and the method falls through to
            ' String.Empty, so callers that join messages get an empty part.
            If Not typeAutomate.Automation_ON Then
                jt = Lt("NCOA matches have been updated in this job.")
                Return jt
            End If
        Catch ex As Exception
            Dim localjobLabel As String = "IADD:2224"
            ' The failure is reported with the current stage label, and the method then returns
            ' String.Empty.
            Call GenericException(ex, Le(localjobLabel), jobLabel)
        Finally
            ' The progress bar set by SetPBar is released on every path, including the early
            ' Return.
            Call UnsetPBar()
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' Postal-code/province counterpart of ApplyChangesUS. It reads Ncoa_Prov and Ncoa_PC into PROV
    ''' and PC, sets Valid to 'M' rather than null, and runs no CASS step. It also skips rows whose
    ''' third NCOA character is D.
    ''' </summary>
    Function ApplyChangesPoCad(ByRef db As DBOLE) As String


        '// look first to make sure there are NCOA matches
        Dim jt As String = "NCOA: 1"
        Dim jobLabel As String = Lt(jt)
        Try
            Dim matchesCount As Integer = 0
            Using cmd As New OleDb.OleDbCommand("SELECT count(*) as cnt FROM NCOAupdate WHERE (left(NCOA,2)='UF' Or left(NCOA,2)='UB' Or left(NCOA,2)='UI') And Update='Y'", db.connection)

                Using rs = cmd.ExecuteReader
                    If rs.Read Then
                        matchesCount = FVI(rs, "cnt")
                    End If
                End Using
            End Using

            Using cmd As New OleDb.OleDbCommand("SELECT * FROM NCOAupdate WHERE (left(NCOA,2)='UF' Or left(NCOA,2)='UB' Or left(NCOA,2)='UI') And Update='Y'", db.connection)
                Using rs = cmd.ExecuteReader
                    Dim numRecords As Integer = 0
                    Dim nowTime As Double = Now.ToOADate
                    Dim lastTime As Double = 0
                    Dim nc_address1 As String
                    Dim nc_address2 As String
                    Dim nc_city As String
                    Dim nc_state As String
                    Dim nc_zip As String
                    Dim nc_country As String
                    Dim iAddressID As String
                    SetPBar("")

                    While rs.Read
                        numRecords += 1
                        ' DateDiff("s") is the string-interval form of the same whole-second count
                        ' used in ApplyChangesUS.
                        If (DateDiff("s", Date.FromOADate(nowTime), Now) <> lastTime) Then
                            lastTime = DateDiff("s", Date.FromOADate(nowTime), Now)
                            UpdateBatchStatus("Updating NCOA records.", numRecords / matchesCount * 100, lastTime, numRecords, "")
                            GetFormMainMenu.ProgressBar.Value = CInt(numRecords / matchesCount * 100)
                        End If

                        nc_address1 = FVS(rs, "Ncoa_add1")
                        nc_address2 = FVS(rs, "Ncoa_add2")
                        nc_city = FVS(rs, "Ncoa_City")
                        nc_state = FVS(rs, "Ncoa_Prov")
                        nc_zip = FVS(rs, "Ncoa_PC")
                        nc_country = FVS(rs, "Ncoa_Cntry")
                        iAddressID = FVS(rs, "iAddressID")

                        nc_address1 = Replace(nc_address1, "'", "''")
                        nc_address2 = Replace(nc_address2, "'", "''")
                        nc_city = Replace(nc_city, "'", "''")
                        nc_state = Replace(nc_state, "'", "''")
                        nc_zip = Replace(nc_zip, "'", "''")
                        nc_country = Replace(modStandardUtils.FindCountry(nc_country), "'", "''")


                        ' mid(n.NCOA & '   ',3,1) pads the code with spaces so short codes still
                        ' have a third character. 'UF' becomes 'UF   ', whose third character is a
                        ' space, so the row updates; 'UFD' is skipped. Skipped rows are still read
                        ' and counted for progress.
                        Dim fullUpdateSQL As String = _
                        "UPDATE addlist AS a, NCOAupdate AS n " & _
                        "SET a.[ADD] = '" & nc_address1 & "', " & _
                        "a.ADD2 = '" & nc_address2 & "', " & _
                        "a.CITY = '" & nc_city & "', " & _
                        "a.PC = '" & nc_zip & "', " & _
                        "a.PROV = '" & nc_state & "', " & _
                        "a.COUNTRY = '" & nc_country & "', " & _
                        "a.NCOA = 'A'+mid(n.NCOA,2), a.Valid = 'M' " & _
                        "WHERE n.iAddressID = a.iAddressID and mid(n.NCOA & '   ', 3,1)<>'D' and n.iAddressID=" & iAddressID
                        db.Execute(fullUpdateSQL)

                    End While
                End Using
            End Using
            ' Uses the same D exclusion, so rows with D in third place keep their U prefix. They
            ' remain for PurgeNixies when modNCOA.treatEstateAsNixie is set.
            db.Execute("update NCOAupdate set NCOA = 'A'+mid(NCOA,2) where (left(NCOA,2)='UF' or left(NCOA,2)='UB' or left(NCOA,2)='UI') and mid(NCOA & '   ', 3,1)<>'D' and Update='Y'")

            jt = "NCOA: 10"
            jobLabel = Lt(jt)
            If Not typeAutomate.Automation_ON Then
                jt = Lt("NCOA matches have been updated in this job.")
                Return jt
            End If
        Catch ex As Exception
            Dim localjobLabel As String = "IADD:2162"
            Call GenericException(ex, Le(localjobLabel), jobLabel)
        Finally
            Call UnsetPBar()
        End Try
        Return String.Empty
    End Function

	
	''' <summary>
	''' Runs every available action in one pass. CA_DB applies changes, then purges nixies, DNM (UC)
	''' rows and deceased rows with per-step recounting off, and counts addlist once at the end.
	''' Other modes only apply changes and purge nixies, and PurgeNixies does the recount. The
	''' returned messages are joined by line breaks into one box.
	''' </summary>
	Private Sub CmdApplyAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApplyAll.Click
		Dim prevADOState As Boolean
		Try
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			' CloseADO's return is kept so the Finally reopens the ADO connection only if it was
			' open. Meanwhile the DBOLE below has the job database for read-write.
			prevADOState = ImpFile.CloseADO

            Dim tmpstr As String
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")
                If ImpFile.currentCountryMode = "CA_DB" Then
                    tmpstr = ApplyChanges(db) & Environment.NewLine & PurgeNixies(db, False) & Environment.NewLine & PurgeCMA(db, False) & Environment.NewLine & PurgeCDL(db, False)
                    ImpFile.recordcount = db.getCountFromSSQL("SELECT count(*) FROM [addlist]")
                    GetFormMainMenu.lblRecordCount.Text = ImpFile.recordcount
                Else
                    tmpstr = ApplyChanges(db) & Environment.NewLine & PurgeNixies(db, True)

                End If

            End Using
            ' Shown after the DBOLE is disposed. There is no Catch, so an exception from the
            ' actions skips this box, but the Finally still runs.
            MsgBox(tmpstr, MsgBoxStyle.OkOnly, GetFormMainMenu.Text)

        Finally
            If prevADOState Then ImpFile.OpenADO()

            ' Recorrect and the reload run on every path, so the grid reflects the updated and
            ' purged tables.
            Recorrect(Me)
            LoadNewRecordset()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
	End Sub
	
	Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
	End Sub
    ''' <summary>
    ''' Purges rows whose DNM_CODES is exactly UC. The purgedCMA table holds the removed rows and
    ''' also marks the purge as done.
    ''' </summary>
    Function PurgeCMA(ByRef db As DBOLE, ByVal updateRecordCount As Boolean) As String
        Try
            If db.DoesTableExist("purgedCMA") Then
                ' An existing purgedCMA means an earlier purge, so cmdRestore blinks and nothing
                ' is changed.
                BlinkButton(cmdRestore, 2)
                Return Lt("DNM records have already been purged.") & Environment.NewLine & Lt("Select [Undo All Data Updates] to undo your changes.")
            End If
            ' Copy before delete: SELECT INTO creates purgedCMA from the matching rows. Running
            ' the delete first would leave nothing to copy.
            db.Execute("select * into purgedCMA from (select * from addlist where DNM_CODES='UC')")
            db.Execute("delete * from addlist where DNM_CODES='UC'")
            If Not typeAutomate.Automation_ON Then
                Return Lt("DNM records purged from job.")
            End If
        Finally
            ' Runs on every exit, including the early Return and any exception, which this
            ' function does not catch.
            If updateRecordCount Then
                ImpFile.recordcount = db.getCountFromSSQL("SELECT count(*) FROM [addlist]")
                GetFormMainMenu.lblRecordCount.Text = ImpFile.recordcount
            End If
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Same pattern as PurgeCMA for rows whose MVUP_CODES contains UD anywhere, stored in
    ''' purgedCDL. When that table already exists it returns the already-purged message without
    ''' blinking cmdRestore.
    ''' </summary>
    Function PurgeCDL(ByRef db As DBOLE, ByVal updateRecordCount As Boolean) As String
        Try
            If db.DoesTableExist("purgedCDL") Then
                Return Lt("Deceased records have already been purged.") & Environment.NewLine & Lt("Select [Undo All Data Updates] to undo your changes.")
            End If
            db.Execute("select * into purgedCDL from (select * from addlist where instr(MVUP_CODES,'UD') > 0)")
            db.Execute("delete * from addlist where instr(MVUP_CODES, 'UD') > 0")
            If Not typeAutomate.Automation_ON Then

                Return Lt("Deceased records purged from job.")
            End If
        Finally
            If updateRecordCount Then
                ImpFile.recordcount = db.getCountFromSSQL("SELECT count(*) FROM [addlist]")
                GetFormMainMenu.lblRecordCount.Text = ImpFile.recordcount
            End If
        End Try
        Return String.Empty
    End Function

	''' <summary>
	''' Moves nixie rows out of addlist into purgedNixies and marks their NCOAupdate rows applied.
	''' Only NCOAupdate rows with Update='Y' count. When modNCOA.treatEstateAsNixie is set, rows
	''' whose third NCOA character is D are included whatever their prefix.
	''' </summary>
	Function PurgeNixies(ByRef db As DBOLE, ByVal updateRecordCount As Boolean) As String
        Dim jt As String
        Try
            If db.DoesTableExist("purgedNixies") Then
                BlinkButton(cmdRestore, 2)
                Return Lt("Nixies have already been purged.") & Environment.NewLine & Lt("Select [Restore All] to undo your changes.")
            Else

                Dim idSql As String
                Dim sqlstr As String
                If Not modNCOA.treatEstateAsNixie Then
                    idSql = "Select iAddressID from ncoaUpdate where left(NCOA,2) ='UN' and Update = 'Y'"
                Else
                    idSql = "Select iAddressID from ncoaUpdate where (left(NCOA,2) ='UN' or mid(NCOA & '   ', 3,1) = 'D') and Update = 'Y'"
                End If
                ' idSql is the subquery for both the copy and the delete, and the mark below uses
                ' the same condition, so all three act on one ID set. The mark must come last:
                ' marking first would turn UN into AN and leave those rows out of the subqueries.
                sqlstr = "select * into purgedNixies from (select * from addlist where iAddressID in (" & idSql & "))"

                db.Execute(sqlstr)
                sqlstr = "delete * from addlist where iAddressID in (" & idSql & ")"
                db.Execute(sqlstr)
                If Not modNCOA.treatEstateAsNixie Then
                    sqlstr = "update NCOAupdate set NCOA = 'A' & mid(NCOA,2) where left(NCOA,2) = 'UN' and Update = 'Y'"
                Else
                    sqlstr = "update NCOAupdate set NCOA = 'A' & mid(NCOA,2) where (left(NCOA,2) = 'UN' or mid(NCOA & '   ', 3,1) = 'D') and Update = 'Y'"
                End If

                db.Execute(sqlstr)

                If Not typeAutomate.Automation_ON Then
                    jt = "Nixie records purged from job."
                    Return Lt(jt)
                End If
            End If
        Catch ex As Exception
            Dim localjobLabel As String = "IADD:2239"
            Dim jobLabel As String = Le(localjobLabel)
            jt = "Failed to purge nixies."
            ' Errors are reported and the function returns String.Empty. The recount in Finally
            ' still runs.
            Call GenericException(ex, jobLabel, Lt(jt), Lt("Failed to purge nixies"))
        Finally
            If updateRecordCount Then
                ImpFile.recordcount = db.getCountFromSSQL("SELECT count(*) FROM [addlist]")
                GetFormMainMenu.lblRecordCount.Text = ImpFile.recordcount
            End If
        End Try

        Return String.Empty

    End Function
    ''' <summary>
    ''' Alternates the button's back colour between FromOle(65535) and the saved colour, with
    ''' Delay(250) after each change, once per blink.
    ''' </summary>
    Private Sub BlinkButton(ByRef btn As Button, ByRef blinks As Short)
        Dim i As Integer

        Dim savedColor As Integer = ColorTranslator.ToOle(cmdRestore.BackColor)
        For i = 1 To blinks
            btn.BackColor = ColorTranslator.FromOle(65535)
            Delay(250)
            btn.BackColor = ColorTranslator.FromOle(savedColor)
            Delay(250)
        Next
    End Sub
	
    ''' <summary>
    ''' US_DB uses RestoreNCOAUS and every other mode uses RestoreNCOA. The record count and grid
    ''' refresh in Finally even if the restore throws, and the exception then propagates.
    ''' </summary>
    Private Sub CmdRestore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRestore.Click

        Try
            If ImpFile.currentCountryMode = "US_DB" Then
                RestoreNCOAUS()
            Else
                RestoreNCOA()
            End If

        Finally
            ImpFile.recordcount = ImpFile.DbTemp.getCountFromSSQL(("SELECT * FROM [addlist]"))
            GetFormMainMenu.lblRecordCount.Text = ImpFile.recordcount
            LoadNewRecordset()
        End Try
    End Sub
	
	''' <summary>
	''' Performs the action of the current view, chosen by comparing the combobox text with the
	''' caption fields. Under Option Compare Text this comparison is case-insensitive. Purges pass
	''' True so the record count label refreshes right away.
	''' </summary>
	Private Sub CmdUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdate.Click
		Dim prevADOState As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            prevADOState = ImpFile.CloseADO
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE, False, "")

                Dim tmpstr As String
                If cmbViewRecords.Text = MVUP_NCOACHANGES Then
                    MsgBox(ApplyChanges(db), MsgBoxStyle.OkOnly, GetFormMainMenu.Text)
                ElseIf cmbViewRecords.Text = MVUP_NCOANIXIES Then
                    tmpstr = PurgeNixies(db, True)
                    MsgBox(tmpstr, MsgBoxStyle.OkOnly, GetFormMainMenu.Text)
                ElseIf cmbViewRecords.Text = MVUP_DNMCODES Then
                    tmpstr = PurgeCMA(db, True)
                    MsgBox(tmpstr, MsgBoxStyle.OkOnly, GetFormMainMenu.Text)
                ElseIf cmbViewRecords.Text = MVUP_DECEASED Then
                    tmpstr = PurgeCDL(db, True)
                    MsgBox(tmpstr, MsgBoxStyle.OkOnly, GetFormMainMenu.Text)
                End If
            End Using
        Finally
            If prevADOState Then ImpFile.OpenADO()

            Recorrect(Me)
            LoadNewRecordset()
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' UpdateCaptions runs on each load, before the form is shown.
    ''' </summary>
    Private Sub FormNCOAview2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        UpdateCaptions(Me)
    End Sub

    ''' <summary>
    ''' Cancel is read from e and written back unchanged, so this handler never blocks closing.
    ''' </summary>
    Private Sub FormNCOAview2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As CloseReason = e.CloseReason

        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Unbinds first because Rows.Clear and Columns.Clear are not allowed on a data-bound
    ''' DataGridView. A Nothing table leaves the grid empty; otherwise every row's Tag is set to N
    ''' after binding.
    ''' </summary>
    Private Sub LoadData(ByRef gridTable As DataTable)
        ncoaGrid.DataSource = Nothing
        ncoaGrid.Rows.Clear()
        ncoaGrid.Columns.Clear()
        '### Populate the main grid
        If Not gridTable Is Nothing Then
            ncoaGrid.DataSource = gridTable

            '### Need to reset the tags for write access.
            For Each oRow As DataGridViewRow In Me.ncoaGrid.Rows
                oRow.Tag = "N"
            Next
            '### Refresh
            ncoaGrid.Refresh()


        End If

    End Sub

End Class
