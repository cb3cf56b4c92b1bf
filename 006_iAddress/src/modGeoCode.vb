' Runs postal-code geocoding over the job's working address table, filters the results and reports
' on them. A cached permission check gates the feature. RunAutoGeoCode passes the table
' description to a wizard step and, if the user confirms, the geocoding pass runs;
' ProcessGeocoding then writes latitude, longitude, time zone and nearest-comparison-code distance
' into each addlist row. autoDoGeocodeFiltering later moves unwanted rows into excludelist and
' reopens the shared ImpFile database and recordset, and RestoreGeocoding moves them back and
' blanks the geo columns. GenerateGeoReport summarises those columns into a PDF, and the remaining
' functions convert between degree formats and compute spherical distances.
Option Compare Text

Imports ADODB

Module modGeoCode
    ''' <summary>
    ''' Tri-state cache shared by every caller: 0 means not yet checked, -2 means a check is in
    ''' progress, 1 means enabled, -1 means refused.
    ''' </summary>
    Private canGeocode As Short ' flag to check geocoding is enabled

    ''' <summary>
    ''' Returns True only when the subscription check has succeeded. The first call runs the check
    ''' and stores the result in canGeocode, and later calls reuse it without checking again.
    ''' </summary>
    Public Function VerifyGeocodeSub() As Boolean
        Dim waitCount As Integer = 0
        VerifyGeocodeSub = False

        ' Waits at most 10 × 100 ms while another caller holds the -2 flag. DoEvents keeps the UI
        ' pumping so that caller can finish. If the flag is still -2 after the wait, the branch
        ' below is skipped and the function returns False.
        While (canGeocode = -2) And waitCount < 10
            ' somone is checking the status geocode permission
            ' loop to detect a decichiof bye some other sub
            Application.DoEvents()
            Call Threading.Thread.Sleep(100)
            waitCount += 1
        End While

        If canGeocode = 0 Then ' the value was not previously set
            ' Marking the check as in progress before the call lets any re-entrant caller reached
            ' through DoEvents wait instead of starting a second check.
            canGeocode = -2 'flag value as checking

            ' GK_CANAMS is now 56
            ' GK_CANGEOCODE is now 67
            Dim s As String = CStr(11) & "|" & CStr(56) & "|" & CStr(67)

            ' The argument is the three numbers joined with "|", so the string is "11|56|67".
            ' Today's date is passed alongside it.
            If Subscription.VerifyProductSub(s, Now) = True Then
                ' Any failed verification caches -1, so later calls return False without retrying
                ' the subscription.
                canGeocode = 1
            Else
                canGeocode = -1
            End If
        End If

        ' return true if geocode is enabled
        If canGeocode = 1 Then
            VerifyGeocodeSub = True
        End If
    End Function

    '
    'and then the setup doajobwizpart for doing autogeocode
    Public Sub RunAutoGeoCode()
        Dim xmlstr As String = CreateGeoCodeXml()
        ' The flag is cleared before the wizard step, so geocoding runs only if DoJobWizPartCDN
        ' sets it back to True.
        typeAutomate.JobFlow(0).geocodingOption.geoDoGeocode = False
        ' Hands the XML description of the working table to the wizard step, which fills in
        ' typeAutomate.JobFlow(0).geocodingOption.
        Call DoJobWizPartCDN(4, 0, xmlstr)

        If typeAutomate.JobFlow(0).geocodingOption.geoDoGeocode = True Then
            ' The options are copied into ImpFile first, so the signed-degree setting and the
            ' processing pass below read the user's choices.
            ImpFile.geoCodeOptions = typeAutomate.JobFlow(0).geocodingOption
            Call SetUseSignedDegrees(ImpFile.geoCodeOptions.geoNumericDegrees)
            Dim iparaNo As Integer = 0
            If Auto_part_geoProcess(iparaNo, False) = True Then
                Call Auto_Save_Job("Geocode", True, False)
                ' 64 adds the information icon to the OK-only box. The job is saved only when the
                ' processing pass reports success.
                MsgBox(Lt("Geocoding process finished."), 64 + MsgBoxStyle.OkOnly, Lt("iAddress Geocoding"))
            Else
                MsgBox(Lt("Geocoding process failed."), 64 + MsgBoxStyle.OkOnly, Lt("iAddress Geocoding"))
            End If
        End If

        ' Runs whether or not geocoding happened, so the report menu item follows
        ' ImpFile.hasGeoCode, which ProcessGeocoding sets when a pass completes.
        GetFormMainMenu().mnuGeoCodingReport.Enabled = ImpFile.hasGeoCode
    End Sub

    Private Function CreateGeoCodeXml() As String
        ' Builds a flat XML document listing the working database name, the addlist source, the
        ' job name, the fields and the current signed-degree option. The wizard step reads the
        ' table from it.
        Dim xmlstr As String = "<MAIN>" & vbCrLf &
                               "<DATABASE>" & ImpFile.DbTemp.Name & "</DATABASE>" & vbCrLf &
                               "<TABLE>" & ImpFile.Rstemp.Source.ToString() & "</TABLE>" & vbCrLf &
                               "<JOBNAME>" & FilterXMLCharacters(ImpFile.JOBNAME) & "</JOBNAME>" & vbCrLf &
                               GetFieldsXML(ImpFile.Rstemp) &
                               "<FILETYPE>MDB</FILETYPE>" & vbCrLf &
                               "<GEO_USE_SIGNED_DEGREES>" & CStr(ImpFile.geoCodeOptions.geoNumericDegrees) & "</GEO_USE_SIGNED_DEGREES>" &
                               "</MAIN>"
        Return xmlstr
    End Function
    'OK we have all the parameter we need to do some work.
    'Begin part 1.  Process Geocoding
    Public Function autoSetupGeocodeProcessing(ByRef numericDegrees As Boolean, ByRef comparePCList As String) As Boolean
        ' Public entry for the processing pass. Both arguments are ByRef, so the caller's
        ' comparePCList comes back trimmed.
        Return ProcessGeocoding(numericDegrees, comparePCList)
    End Function

    ''' <summary>
    ''' Moves rows that match the raw SQL condition from addlist into excludelist. Rows whose
    ''' mergefile is -1 never move. The copy runs before the delete so a matching row is never lost.
    ''' SELECT * requires excludelist to share addlist's column layout.
    ''' </summary>
    Private Sub GeoExclude(ByRef fieldsToCheck As String)
        ImpFile.DbTemp.Execute("insert into excludelist select * FROM addlist WHERE (" & fieldsToCheck & ") and mergefile <> -1")
        ImpFile.DbTemp.Execute("delete from addlist where (" & fieldsToCheck & ") and mergefile <> -1")
    End Sub

    ''' <summary>
    ''' Applies the geocoding filters to addlist in a fixed order: uncoded rows first, then either a
    ''' distance window or a count of pieces (never both), then reopens the shared database handles.
    ''' Returns False on any error. geoFarther is ByRef, so a 0 passed in comes back as 40076.
    ''' </summary>
    Public Function autoDoGeocodeFiltering(ByRef geoFarthestClosest As Boolean, ByRef geoCloser As Integer, ByRef geoFarther As Integer, ByRef geoNumPieces As Integer, ByRef geoUncoded As Boolean) As Boolean
        Dim where As String
        Dim rst As Recordset = Nothing
        Dim idlist As String

        Try

            ' Rows that ProcessGeocoding could not place keep FLG_GEOLONG = '0', so this condition
            ' picks them out.
            If geoUncoded = True Then
                'delete all records that do not have Geocodes
                where = "FLG_GEOLONG = '" & "0" & "'"
                Call GeoExclude(where)
            End If

            ' A distance window counts as requested when geoCloser is set, or when geoFarther is
            ' neither 0 nor 40076. A geoFarther of 0 is then widened to 40076, the same value
            ' ProcessGeocoding starts each nearest-distance search from.
            If geoCloser <> 0 Or (geoFarther <> 40076 And geoFarther <> 0) Then
                'need to get the longitude and latitude of the pc
                If geoFarther = 0 Then geoFarther = 40076
                ' For example, geoCloser = 5 and geoFarther = 50 moves rows whose FLG_DISTANCE is
                ' above 50 or below 5. FLG_DISTANCE is the value stored by ProcessGeocoding.
                where = "FLG_DISTANCE > " & CStr(geoFarther) & " OR FLG_DISTANCE < " & CStr(geoCloser) & _
                " AND FLG_GEOLONG<>'0'"
                Call GeoExclude(where)
            ElseIf geoNumPieces <> 0 Then
                'geoNumPieces get a list of excludelist
                'Order by distance, and include only 1 limit
                rst = ImpFile.DbTemp.OpenRecordSet("SELECT iAddressID FROM addlist WHERE FLG_GEOLONG<>'0' ORDER BY FLG_DISTANCE " & If(geoFarthestClosest, "ASC", "DESC"))
                'first get all the id's that you want for the filter

                idlist = ""

                ' Collects up to geoNumPieces IDs from the distance-sorted recordset. ASC puts the
                ' closest first when geoFarthestClosest is True, DESC puts the farthest first. The
                ' loop stops early if fewer rows exist.
                For i As Integer = 1 To geoNumPieces
                    idlist = idlist & FVSADODB(rst.Fields("iAddressID")) & ", "
                    rst.MoveNext()
                    If rst.EOF Then Exit For
                Next

                ' For example, three IDs give "12, 15, 20, ", and trimming the last two characters
                ' leaves "12, 15, 20" for the IN clause.
                idlist = Mid(idlist, 1, Len(idlist) - 2) 'remove the last ', '
                where = "iAddressID in (" & idlist & ") AND FLG_GEOLONG <> '0'"
                Call GeoExclude(where)
            End If
        Catch ex As Exception
            Call GenericError(Err, "IADD 2125c: An unexpected error occurred during Geocoding")
            autoDoGeocodeFiltering = False
            Exit Function
        Finally
            If rst IsNot Nothing Then
                rst.Close()
                rst = Nothing
            End If
        End Try
        ' During the Geocoding the recordsets rstTemp, rsTemp and db were freed and reloaded, reload them for system use.
        Try
            ' Rows were inserted and deleted behind the open recordset, so both handles are closed
            ' and reopened from ImpFile.WorkName before anything else reads addlist.
            ImpFile.Rstemp.Close()
            ImpFile.Rstemp = Nothing

            ImpFile.DbTemp.Close()
            ImpFile.DbTemp = Nothing
            ' If the reopen fails, the function returns False with no message, and ImpFile.DbTemp
            ' or Rstemp may be left Nothing.
            ImpFile.DbTemp = DBADO.OpenDatabase(ImpFile.WorkName)
            ImpFile.Rstemp = ImpFile.DbTemp.OpenTable("addlist", False, False)
        Catch
            autoDoGeocodeFiltering = False
            Exit Function
        End Try
        autoDoGeocodeFiltering = True
    End Function

    ''' <summary>
    ''' Geocodes every addlist row in place. It counts rows for the progress bar, creates missing
    ''' geo columns and resets all of them, then looks up each comparison postal code once. For each
    ''' row it looks up the row's PC, finds the nearest comparison code and writes the results
    ''' through ImpFile.Rstemp. Any lookup error aborts with a fatal message, and the Finally block
    ''' always releases the geocoder, the recordset and the progress bar.
    ''' </summary>
    Private Function ProcessGeocoding(ByRef numericDegrees As Boolean, ByRef comparePCList As String) As Boolean
        Dim sLongDegree As String = ""
        Dim sTimeZone As String = ""
        Dim sLatDegree As String = ""
        Dim minDistance As Double
        Dim nearestPC As String = ""
        Dim returnStr As String
        Dim fieldidx As String = ""
        Dim numrecords As Integer
        Dim rst As Recordset = Nothing 'used to find the count of the number of records.
        Dim fgeoinfo() As GeocodeInfo = New GeocodeInfo() {}
        Dim singleZIPCODES As String()
        Dim recidx As Integer = 1 ' the record number we are working on
        Dim CurrentTime As String
        Dim geoc As CAGeocode = Nothing
        Dim i As Integer

        Try
            ' Trimming the ByRef argument changes the caller's string as well, so an all-blank
            ' list counts as "no comparison codes" both here and afterwards.
            comparePCList = Trim(comparePCList)

            'used to determine the number of records that we are really geocoding.
            rst = ImpFile.DbTemp.OpenRecordSet("SELECT COUNT(*) as cnt FROM addlist")
            If Not rst.EOF Then
                numrecords = CType(FVADODB(rst.Fields("cnt")), Integer)
            Else
                numrecords = 0
            End If
        Catch
            Call GenericError(Err, "IADD 2125a: An unexpected error occurred during Geocoding")
            ProcessGeocoding = False
            Exit Function
        Finally
            If rst IsNot Nothing Then
                rst.Close()
                rst = Nothing
            End If
        End Try

        Try
            ' Missing columns are created with text defaults of '0' or empty, and FLG_DISTANCE as
            ' a double defaulting to 0. The filters and report rely on '0' meaning "not geocoded".
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_GEOLAT") = False Then
                Call CreateNewDatabaseFieldSpecific("FLG_GEOLAT", DataTypeEnum.adVarWChar, 16, "'0'")
            End If
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_GEOLONG") = False Then
                Call CreateNewDatabaseFieldSpecific("FLG_GEOLONG", DataTypeEnum.adVarWChar, 16, "'0'")
            End If
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_NEARESTPC") = False Then
                Call CreateNewDatabaseFieldSpecific("FLG_NEARESTPC", DataTypeEnum.adVarWChar, 16, "")
            End If
            If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_DISTANCE") = False Then
                Call CreateNewDatabaseFieldSpecific("FLG_DISTANCE", DataTypeEnum.adDouble, 16, "0")
            End If
            If DoesColumnExistInRecordset(ImpFile.Rstemp, C.ADDLIST_COLUMN_FLG_TIMEZONE_NAME) = False Then
                Call CreateNewDatabaseFieldSpecific(C.ADDLIST_COLUMN_FLG_TIMEZONE_NAME, DataTypeEnum.adVarWChar, C.ADDLIST_COLUMN_FLG_TIMEZONE_SIZE, " ")
            End If
            ' Clears results from any previous pass, so rows that this pass cannot place are left
            ' with '0' coordinates rather than stale values.
            ImpFile.DbTemp.Execute("UPDATE addlist SET FLG_GEOLAT = '" & "0" & "', FLG_GEOLONG = '" & "0" & _
            "', FLG_NEARESTPC = '" & "" & "', FLG_DISTANCE = 0" & ", " & C.ADDLIST_COLUMN_FLG_TIMEZONE_NAME & " = '" & "" & "'")
            ' Checks the columns again after creation, so a failed ALTER stops processing before
            ' rows are written.
            If Not DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_DISTANCE") Or _
               Not DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_NEARESTPC") Or _
               Not DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_GEOLONG") Or _
               Not DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_GEOLAT") Or _
               Not DoesColumnExistInRecordset(ImpFile.Rstemp, C.ADDLIST_COLUMN_FLG_TIMEZONE_NAME) Then
                Call GenericError(Err, "IADD 2124: A needed field failed to be created, skipping geocoding.")
                ProcessGeocoding = False
                Exit Function
            End If
            geoc = New CAGeocode

            ' The comparison list is split on commas. Each piece is looked up as written, and its
            ' coordinates are stored in fgeoinfo so the row loop does not repeat those lookups.
            singleZIPCODES = Split(comparePCList, ",")
            If comparePCList <> "" Then
                ReDim fgeoinfo(singleZIPCODES.Length - 1)
                For i = 0 To singleZIPCODES.Length - 1
                    fgeoinfo(i).pc = singleZIPCODES(i)
                    returnStr = geoc.DoLookupGeocode(fgeoinfo(i).pc, fieldidx, fgeoinfo(i).sLatDegree, fgeoinfo(i).sLongDegree, fgeoinfo(i).sTimeZone)
                    If Len(returnStr) > 0 Then
                        Call IAddressMessage(Nothing, MessageType.mtFatal, Lt("Error during Geocoding:") & vbCrLf & returnStr & vbCrLf & "IADD:2128", Lt("Geocoding Error"))
                        ProcessGeocoding = False
                        Exit Function
                    End If
                    ' Radian copies are stored with each comparison code. The distance call below
                    ' works from the degree strings.
                    fgeoinfo(i).dLongRadian = ToRad(CType(fgeoinfo(i).sLongDegree, Double))
                    fgeoinfo(i).dLatRadian = ToRad(CType(fgeoinfo(i).sLatDegree, Double))
                Next
            End If
            Call SetPBar(Lt("Geocoding..."))

            ' Walks the shared recordset from its first row. Each row is updated through Rstemp
            ' and then advanced, and recidx / numrecords drives the progress percentage.
            ImpFile.Rstemp.MoveFirst()
            recidx = 1
            CurrentTime = CStr(Now)
            While ImpFile.Rstemp.EOF = False
                ' The progress bar is redrawn only when Now differs from the time stored at the
                ' last redraw.
                If CDate(CurrentTime) <> Now Then
                    Call MovePBarCaption(CDbl(recidx) / CDbl(numrecords) * 100, Lt("Geocoding...  ") & (CDbl(recidx) / CDbl(numrecords) * 100).ToString("F2") & "%")
                    CurrentTime = CStr(Now)

                End If
                'only to try the lookup the first time.
                returnStr = geoc.DoLookupGeocode(Replace(FVSADODB(ImpFile.Rstemp.Fields("PC")), " ", ""), fieldidx, sLatDegree, sLongDegree, sTimeZone)
                ' Spaces are stripped from the row's PC before the lookup. A non-empty return
                ' string is an error text, and it stops the whole pass.
                If Len(returnStr) > 0 Then
                    Call IAddressMessage(Nothing, MessageType.mtFatal, Lt("Error during Geocoding:") & vbCrLf & returnStr & vbCrLf & "IADD:2130", Lt("Geocoding Error"))
                    ProcessGeocoding = False
                    Exit Function
                End If
                ' 40076 is the starting minimum, so the first computed distance below it replaces
                ' it. On a tie the earlier code in the list is kept.
                minDistance = 40076
                Dim pcIdx As Integer
                Dim latradian As Double
                ' check if we need to find the closes pc 
                If comparePCList <> "" AndAlso (sLongDegree <> 0 Or sLatDegree <> 0) Then
                    ' process and check all the pcs
                    For pcIdx = 0 To UBound(fgeoinfo)
                        ' Measures from this row's point to each comparison code's point and keeps
                        ' the smallest value in minDistance along with that code in nearestPC.
                        latradian = geoc.GetGeoCodeDistanceLatLongKM(CDbl(sLatDegree), CDbl(sLongDegree), CDbl(fgeoinfo(pcIdx).sLatDegree), CDbl(fgeoinfo(pcIdx).sLongDegree))
                        If latradian < minDistance Then
                            minDistance = latradian
                            nearestPC = fgeoinfo(pcIdx).pc
                        End If
                    Next
                End If
                ' A result of exactly 0,0 is treated as "not found", and the row is written with
                ' the same '0' markers the filters and report test for.
                If sLongDegree = 0 And sLatDegree = 0 Then
                    'an invalid number.  Zero it out
                    ImpFile.Rstemp.Fields("FLG_GEOLAT").Value = "0"
                    ImpFile.Rstemp.Fields("FLG_GEOLONG").Value = "0"
                    ImpFile.Rstemp.Fields("FLG_DISTANCE").Value = 0
                    ImpFile.Rstemp.Fields("FLG_NEARESTPC").Value = ""
                    ImpFile.Rstemp.Fields(C.ADDLIST_COLUMN_FLG_TIMEZONE_NAME).Value = ""
                Else
                    ' With numericDegrees the value is stored as signed decimal degrees rounded to
                    ' 6 places. Otherwise it is stored as a degrees-minutes-seconds string such as
                    ' 45° 30' 45" N.
                    ImpFile.Rstemp.Fields("FLG_GEOLAT").Value = IIf(numericDegrees = True, SciRound(Val(sLatDegree), 6), ToMinutesSeconds(CDbl(sLatDegree), True))
                    ImpFile.Rstemp.Fields("FLG_GEOLONG").Value = IIf(numericDegrees = True, SciRound(Val(sLongDegree), 6), ToMinutesSeconds(CDbl(sLongDegree), False))
                    If comparePCList <> "" Then
                        ImpFile.Rstemp.Fields("FLG_DISTANCE").Value = SciRound(minDistance, 6)
                        ImpFile.Rstemp.Fields("FLG_NEARESTPC").Value = nearestPC
                    End If
                    ImpFile.Rstemp.Fields(C.ADDLIST_COLUMN_FLG_TIMEZONE_NAME).Value = sTimeZone
                End If

                ' Writes the row before MoveNext, so each row's values are saved as the loop goes.
                ImpFile.Rstemp.Update()

                Call ImpFile.Rstemp.MoveNext()
                recidx += 1
            End While
            ' Reached only when every row was processed. An early exit leaves hasGeoCode
            ' unchanged.
            ImpFile.hasGeoCode = True
            ProcessGeocoding = True
            Exit Function
        Catch
            Call GenericError(Err, "IADD 2125b: An unexpected error occurred during Geocoding")
            ProcessGeocoding = False
            Exit Function
        Finally
            ' Runs on every exit path, including the early Exit Function returns, so the
            ' geocoder's data is closed and the progress bar is removed.
            If geoc IsNot Nothing Then
                geoc.CloseGeocodeData()
                geoc = Nothing
            End If

            If rst IsNot Nothing Then
                rst.Close()
                rst = Nothing
            End If
            UnsetPBar()

        End Try
    End Function
    ''' <summary>
    ''' Undoes geocoding filters. It moves excluded rows that carry geo data back into addlist, then
    ''' blanks every geo column that exists. FLG_DISTANCE becomes null rather than empty.
    ''' </summary>
    Public Sub RestoreGeocoding()
        Dim data As String = ""

        ' A FLG_GEOLAT column in excludelist shows that rows were moved there by the geocoding
        ' filters, since those filters copy whole addlist rows.
        If ImpFile.dbADO.DoesFieldExist("excludelist", "FLG_GEOLAT") = True Then
            'probably very important to turn the next thing back into the addlist. If there is a FLG_GEOLAT it was exported with Geocoding data.

            ImpFile.dbADO.Execute("INSERT INTO addlist SELECT * FROM excludelist WHERE FLG_GEOLAT<>''")
            ' Deleted only after the insert, so the returned rows exist in exactly one table.
            ImpFile.dbADO.Execute("DELETE * FROM excludelist WHERE FLG_GEOLAT<>''")
        End If

        ' Each existing column adds ", col=''". With only FLG_GEOLAT and FLG_GEOLONG present, data
        ' becomes ", FLG_GEOLAT='', FLG_GEOLONG=''".
        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_GEOLAT") Then
            data = data & ", " & "FLG_GEOLAT=''"
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_GEOLONG") Then
            data = data & ", " & "FLG_GEOLONG=''"
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_NEARESTPC") Then
            data = data & ", " & "FLG_NEARESTPC=''"
        End If


        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_DISTANCE") Then
            data = data & ", " & "FLG_DISTANCE=null"
        End If

        If DoesColumnExistInRecordset(ImpFile.Rstemp, "FLG_TIMEZONE") Then
            data = data & ", " & "FLG_TIMEZONE=''"
        End If

        If data <> "" Then
            ' Mid(data, 2) drops the leading comma, giving "UPDATE addlist SET FLG_GEOLAT='',
            ' FLG_GEOLONG=''". When no column exists, no statement is run.
            data = "UPDATE addlist SET" & Mid(data, 2)
            ImpFile.dbADO.Execute(data)
        End If
    End Sub
    ''' <summary>
    ''' Writes a one-page PDF summary to filename. It shows total, uncoded and geocoded counts,
    ''' overall min/average/max distance for geocoded rows, and a table grouped by nearest
    ''' comparison code. It does nothing unless the geo columns exist and at least one row has a
    ''' nearest code. A failed query ends the report silently after clearing the progress bar.
    ''' </summary>
    Public Sub GenerateGeoReport(ByRef db As DBADO, ByRef filename As String)

        Dim sql As String
        Dim pdf As PDFSharpW = Nothing
        Dim recRow As Integer
        Dim pcCount As Integer
        Dim totalCount As Integer
        Dim notGeoCodeCount As Integer
        Dim geoCodeCount As Integer
        Dim maxDistance As Double
        Dim avgDistance As Double
        Dim minDistance As Double

        Dim rst As Recordset = Nothing
        ' GeoHasDistancePC reads ImpFile.DbTemp, while the counts below read the db argument.
        If db.DoesFieldExist("addlist", "FLG_GEOLONG") = True AndAlso GeoHasDistancePC() = True Then
            Call SetPBar(Lt("Generating Geocoding Report"))
            Try
                sql = "SELECT count(*) as cnt FROM addlist WHERE FLG_GEOLONG='" & "0" & "'"
                rst = db.OpenRecordSet(sql)
                If Not rst.EOF Then
                    notGeoCodeCount = CType(FVADODB(rst.Fields("cnt")), Integer)
                End If
            Catch
                Call UnsetPBar()
                Exit Sub
            Finally
                rst.Close()
                rst = Nothing
            End Try

            Try
                'total record count
                sql = "SELECT count(*) as cnt FROM addlist"
                rst = db.OpenRecordSet(sql)
                If Not rst.EOF Then
                    totalCount = CType(FVADODB(rst.Fields("cnt")), Integer)
                End If
            Catch
                Call UnsetPBar()
                Exit Sub
            Finally
                rst.Close()
                rst = Nothing
            End Try

            Try
                sql = "SELECT AVG(FLG_DISTANCE) as average, MAX(FLG_DISTANCE) as maxDistance, MIN(FLG_DISTANCE) as minDistance" &
                " FROM addlist WHERE FLG_GEOLONG<>'" & "0" & "'"
                rst = db.OpenRecordSet(sql)
                If Not rst.EOF Then
                    avgDistance = SciRound(FVDADODB(rst.Fields("average")), 3)
                    minDistance = SciRound(FVDADODB(rst.Fields("minDistance")), 3)
                    maxDistance = SciRound(FVDADODB(rst.Fields("maxDistance")), 3)
                End If
            Catch ex As Exception
                Call UnsetPBar()
                Exit Sub
            Finally
                rst.Close()
                rst = Nothing
            End Try

            ' Geocoded count is derived rather than queried. For example, 200 rows with 20 uncoded
            ' gives 180.
            geoCodeCount = totalCount - notGeoCodeCount
            Try
                pdf = New PDFSharpW(filename)
                ' All coordinates below are in inches on a Letter portrait page.
                pdf.SetScaleMode(PDFSharpW.Scale.Inches)
                pdf.StartPage(PdfSharp.PageSize.Letter, PdfSharp.PageOrientation.Portrait)
                pdf.SetFont("ARIAL", 18, True, False)
                pdf.PrintText(Lt("iAddress Geocoding Report"), 5.89, 0.5)
                pdf.SetFont("ARIAL", 10, False, False)
                pdf.PrintText(Lt("Processed Addresses"), 0.5, 3)
                pdf.PrintRightJustifiedText(CStr(totalCount), 6.5, 3)

                pdf.PrintText(Lt("Non-Geocoded"), 1.0, 3.35)
                pdf.PrintRightJustifiedText(CStr(notGeoCodeCount), 6.5, 3.35)

                pdf.PrintText(Lt("Geocoded"), 1.0, 3.7)
                pdf.PrintRightJustifiedText(CStr(geoCodeCount), 6.5, 3.7)

                pdf.PrintText(Lt("Distance (All records)"), 0.5, 4.5)
                pdf.PrintText(Lt("Minimum"), 1, 4.85)
                pdf.PrintRightJustifiedText(CStr(minDistance) & Le(" km"), 6.5, 4.85)
                pdf.PrintText(Lt("Average"), 1, 5.2)
                pdf.PrintRightJustifiedText(CStr(avgDistance) & Le(" km"), 6.5, 5.2)
                pdf.PrintText(Lt("Maximum"), 1, 5.55)
                pdf.PrintRightJustifiedText(CStr(maxDistance) & Le(" km"), 6.5, 5.55)

                Try
                    sql = "SELECT FLG_NEARESTPC, count(*) as cnt, MAX(FLG_DISTANCE) as maxDistance, AVG(FLG_DISTANCE)" &
                    " as avgDistance, MIN(FLG_DISTANCE) as minDistance FROM addlist WHERE FLG_GEOLONG<>'" & "0" & "'" &
                    " GROUP BY FLG_NEARESTPC ORDER BY 2 DESC"
                    rst = db.OpenRecordSet(sql)
                    ' Moving to the end and back fills the recordset, so RecordCount gives the
                    ' group count used to size the outer box: 0.6 × (groups + 1), counting the
                    ' header row.
                    rst.MoveLast()
                    rst.MoveFirst()

                    ' The width 20.5 matches the sum of the six PrintRow cell widths.
                    pdf.LineBox(0.5, 6.5, 20.5, 0.6 * (DBADO.RecordCount(rst, ImpFile.DbTemp) + 1), ColorTranslator.ToOle(Color.Black))
                    pdf.SetFont("ARIAL", 10, True, False)

                    PrintRow(pdf, 0.5, 6.5, 0.6, Lt("Postal Code"), Lt("Percent") & "*", Lt("Count"), Lt("Minimum Distance"), Lt("Average Distance"), Lt("Maximum Distance"))
                    pdf.SetFont("ARIAL", 10, False, False)

                    recRow = 1
                    While rst.EOF = False
                        pcCount = CType(FVADODB(rst.Fields("cnt")), Integer)
                        ' Groups arrive ordered by count, largest first (ORDER BY 2). Percent is
                        ' relative to geocoded rows. For example, 45 of 180 gives 25%.
                        PrintRow(pdf, 0.5, 6.5 + 0.6 * recRow, 0.6, CStr(FVADODB(rst.Fields("FLG_NEARESTPC"))), SciRound(100 * (pcCount / geoCodeCount), 0) & "%", CStr(pcCount), SciRound(FVDADODB(rst.Fields("minDistance")), 3) & Le(" km"), SciRound(FVDADODB(rst.Fields("avgDistance")), 3) & Le(" km"), SciRound(FVDADODB(rst.Fields("maxDistance")), 3) & Le(" km"))

                        rst.MoveNext()
                        recRow += 1
                    End While

                Catch
                    Call UnsetPBar()
                    Exit Sub
                Finally
                    rst.Close()
                    rst = Nothing
                End Try
                pdf.SetFont("ARIAL", 6, False, True)
                ' The footnote goes directly under the last table row, because recRow has already
                ' been advanced past it.
                pdf.PrintText("* " & Lt("Percent based on Geocoded records."), 0.5, 6.5 + recRow * 0.6)
            Finally
                ' EndDoc runs even when a nested query failed, so the file is finalised with
                ' whatever was drawn.
                If Not pdf Is Nothing Then
                    pdf.EndDoc()
                    pdf = Nothing
                End If
                Call UnsetPBar()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' True when addlist has the geo columns and at least one row has a non-empty FLG_NEARESTPC,
    ''' meaning a pass ran with comparison codes. Used to decide whether the report has distance
    ''' data.
    ''' </summary>
    Public Function GeoHasDistancePC() As Boolean
        If ImpFile.DbTemp.DoesFieldExist("addlist", "FLG_GEOLONG") = False Then Return False

        Dim sql As String
        Dim rst As Recordset = Nothing
        Try
            sql = "SELECT COUNT(FLG_NEARESTPC) as cnt FROM addlist WHERE FLG_NEARESTPC IS NOT NULL and FLG_NEARESTPC<>''"
            rst = ImpFile.DbTemp.OpenRecordSet(sql)
            ' COUNT always returns one row, so the field is read without an EOF check.
            If CType(FVADODB(rst.Fields("cnt")), Integer) > 0 Then
                Return True
            End If
        Finally
            rst.Close()
            rst = Nothing
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Draws one table row of six boxed cells at height y. The widths 3, 3, 3, 4, 3.5 and 4 sum to
    ''' 20.5. Text is inset 0.25 from each cell's left edge, except 0.15 in the average column.
    ''' </summary>
    Private Sub PrintRow(ByRef pdf As PDFSharpW, ByRef x As Double, ByRef y As Double, ByRef height As Double, ByRef pc As String, ByRef percent As String, ByRef count As String, ByRef Min As String, ByRef average As String, ByRef Max As String)
        pdf.LineBox(x, y, 3, height, ColorTranslator.ToOle(Color.Black))
        pdf.PrintText(pc, x + 0.25, y)
        pdf.LineBox(x + 3, y, 3, height, ColorTranslator.ToOle(Color.Black))
        pdf.PrintText(percent, x + 3.25, y)
        pdf.LineBox(x + 6, y, 3, height, ColorTranslator.ToOle(Color.Black))
        pdf.PrintText(count, x + 6.25, y)
        pdf.LineBox(x + 9, y, 4, height, ColorTranslator.ToOle(Color.Black))
        pdf.PrintText(Min, x + 9.25, y)
        pdf.LineBox(x + 13, y, 3.5, height, ColorTranslator.ToOle(Color.Black))
        pdf.PrintText(average, x + 13.15, y)
        pdf.LineBox(x + 16.5, y, 4, height, ColorTranslator.ToOle(Color.Black))
        pdf.PrintText(Max, x + 16.75, y)
    End Sub

    Public Structure EllipseStruct
        Dim major As Double
        Dim minor As Double
        Dim elName As String
    End Structure
    ''' <summary>
    ''' Holds one comparison postal code with its looked-up coordinates and time zone as strings,
    ''' plus radian forms of the coordinates.
    ''' </summary>
    Public Structure GeocodeInfo
        Public pc As String
        Public sLongDegree As String
        Public sLatDegree As String
        Dim dLongRadian As Double
        Dim dLatRadian As Double
        Dim sTimeZone As String
    End Structure


    ''' <summary>
    ''' Formats signed decimal degrees as whole degrees, whole minutes and rounded seconds, with a
    ''' hemisphere letter. isLat chooses N/S or E/W, and zero counts as N or E.
    ''' </summary>
    Public Function ToMinutesSeconds(ByRef numericDegree As Double, ByRef isLat As Boolean) As String
        Dim val1 As String
        Dim val2 As String
        Dim val3 As String
        Dim tempVal As Double
        Dim NS_WE As String = ""

        If numericDegree < 0 And isLat = True Then
            NS_WE = "S"
        End If

        If numericDegree < 0 And isLat = False Then
            NS_WE = "W"
        End If

        If numericDegree >= 0 And isLat = True Then
            NS_WE = "N"
        End If

        If numericDegree >= 0 And isLat = False Then
            NS_WE = "E"
        End If
        Dim num As Double = Math.Abs(numericDegree)
        ' For example, 45.5125 gives 45 degrees, 0.5125 × 60 = 30.75 gives 30 minutes, and 0.75 ×
        ' 60 = 45 gives 45 seconds, so the result is 45° 30' 45" N. An input of -73.25 longitude
        ' gives 73° 15' 0" W.
        val3 = CType(Floor(num), String)
        tempVal = (num - Floor(num)) * 60
        val2 = CType(Floor(tempVal), String)
        tempVal = (tempVal - Floor(tempVal)) * 60
        val1 = CType(SciRound(tempVal, 0), String)

        ' The layout here, with a space after each of the degree, minute and second marks, is what
        ' ToDecimalDegrees parses.
        ToMinutesSeconds = val3 & "° " & val2 & "' " & val1 & """ " & NS_WE

    End Function

    ''' <summary>
    ''' Parses the string form produced by ToMinutesSeconds back into signed decimal degrees. Each
    ''' part must fit in a Short.
    ''' </summary>
    Public Function ToDecimalDegrees(ByRef value As String) As Double
        Dim Degrees As Short
        Dim Minutes As Short
        Dim Seconds As Short

        ' Degrees are the text before "°". Minutes start two characters after it, skipping "° ",
        ' and end before "'". Seconds start after "' " and end before the double quote.
        Degrees = CType(Mid(value, 1, InStr(value, "°") - 1), Short)
        Minutes = CType(Mid(value, InStr(value, "°") + 2, InStr(value, "'") - InStr(value, "°") - 2), Short)
        Seconds = CType(Mid(value, InStr(value, "'") + 2, InStr(value, """") - InStr(value, "'") - 2), Short)
        ' For example, 45° 30' 45" N gives 45 + 30/60 + 45/3600 = 45.5125, rounded to 5 places.
        ToDecimalDegrees = SciRound(Degrees + Minutes / 60 + Seconds / 3600, 5)
        ' Only the final character decides the sign, so S and W values come back negative.
        If Right(value, 1) = "S" Or Right(value, 1) = "W" Then
            ToDecimalDegrees = ToDecimalDegrees * -1
        End If

    End Function


    'Function caluclates the distance between point
    Public Function GetGeoDistanceHaversine(ByRef Lat1 As Double, ByRef Lat2 As Double, ByRef Long1 As Double, ByRef Long2 As Double) As Double
        ' Haversine distance in kilometres between two points given in degrees. Note the argument
        ' order: both latitudes first, then both longitudes.
        Dim REarthm As Double = 6371 ' % Radius of the earth
        Dim dLat As Double
        Dim dLon As Double
        Dim a As Double
        Dim c As Double

        dLat = ToRad(Lat2 - Lat1)
        dLon = ToRad(Long2 - Long1)
        a = Math.Sin(dLat / 2) * Math.Sin(dLat / 2) + Math.Cos(ToRad(Lat1)) * Math.Cos(ToRad(Lat2)) * Math.Sin(dLon / 2) * Math.Sin(dLon / 2)

        ' 2·atan(√a/√(1−a)) is the central angle in radians. Multiplying by 6371 gives kilometres.
        c = 2 * Math.Atan(Sqrt(a) / Sqrt(1 - a))
        GetGeoDistanceHaversine = REarthm * c

    End Function

    'This function is to calculate distance between Two Points by Thier Langtitudes and Longtitudes
    'Return the Distance in KM
    Public Function GetGeoDistance(ByRef latRadian1 As Double, ByRef latRadian2 As Double, ByRef longRadian1 As Double, ByRef longRadian2 As Double) As Double

        Dim pii As Double = Math.Atan(1.0#) / 4
        Dim REarthm As Double = 6371 ' % Radius of the earth
        Dim pd1 As Double
        Dim pl1 As Double
        Dim pd2 As Double
        Dim pl2 As Double

        pd1 = latRadian1
        pl1 = longRadian1
        pd2 = latRadian2
        pl2 = longRadian2
        Dim distanceX As Double
        ' Spherical law of cosines on inputs already in radians, scaled by 6371 to kilometres.
        ' ACos keeps the result defined when the cosine term is exactly ±1, as for identical
        ' points.
        distanceX = ACos(Math.Sin(pd1) * Math.Sin(pd2) + Math.Cos(pd1) * Math.Cos(pd2) * Math.Cos(pl2 - pl1)) * REarthm

        Return distanceX
    End Function
    ''' <summary>
    ''' Square root by raising to the power 1/2.
    ''' </summary>
    Private Function Sqrt(ByRef x As Double) As Double
        Sqrt = x ^ (1 / 2)
    End Function
    ''' <summary>
    ''' Dividing by 57.29578 converts degrees to radians. For example, 90 / 57.29578 ≈ 1.5708.
    ''' </summary>
    Public Function ToRad(ByVal degrees As Double) As Double
        Dim BrDiv As Double = 57.29578
        ToRad = degrees / BrDiv
    End Function
    ''' <summary>
    ''' Inverse of ToRad, working in Single precision.
    ''' </summary>
    Public Function ToDegrees(ByVal radians As Single) As Single
        Dim BrDiv As Double = 57.29578
        ToDegrees = radians * BrDiv
    End Function
    ''' <summary>
    ''' Arc cosine built from Atan. Inputs of exactly ±1 are handled separately because √(1 − n²)
    ''' would be zero there. For example, ACos(0) = π/2 and ACos(-1) = π.
    ''' </summary>
    Public Function ACos(ByVal number As Double) As Double

        If Math.Abs(number) <> 1 Then
            ACos = (Math.PI / 2) - Math.Atan(number / Math.Sqrt(1 - number * number))
        ElseIf number = -1 Then
            ACos = Math.PI
        Else
            ACos = 0
        End If

    End Function

End Module
