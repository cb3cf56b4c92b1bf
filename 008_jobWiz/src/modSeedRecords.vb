' Loads seed records from the settings Access database for the seed groups named in a bracketed
' list, either into a job's in-memory seed list or into the record store through modUtilityDB.
' Both public methods open the database read-only and return quietly if either seed table is
' missing. They then run the same parameterized query, built by AddSeedGroupParameters.
' GetSeedRecords stores each row as one pipe-delimited string. AddAllSeedRecords checks field
' lengths first, asks the user per record or once for all, and then adds or skips each record.
Option Strict Off
Option Explicit On

Module modSeedRecords


    ''' <summary>
    ''' Appends one string per matching seed row to typeAutomate.JobFlow(index).seedRecords. Any
    ''' exception is logged rather than raised, so a failed load leaves the list with whatever rows
    ''' were added before the failure.
    ''' </summary>
    Public Sub GetSeedRecords(ByRef parent As Form, ByRef seedGroups As String, ByVal index As Short)

        Dim indexOf As Integer

        Dim errorInfo As String
        Dim rec As modUtility.AddRecordsFields
        Dim YesNoToAll As Boolean
        Dim st As String = ""
        Dim query As String

        Try

            ' Exit Sub inside these Using blocks still disposes the database, table and adapter.
            Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

                'Check the table exist.
                If db.DoesTableExist("wlseedrecords") Then

                    ' if still using wlseedrecord but a new wlseedgroup table then use new stuff
                    If Not db.DoesTableExist("wlseedgroup") Then Exit Sub

                    Using dt As New DataTable
                        Using adp As New OleDb.OleDbDataAdapter("", db.connection)
                            ' AddSeedGroupParameters must run against adp.SelectCommand, because
                            ' the "?" placeholders it returns are bound positionally to the
                            ' parameters it adds to that same command.
                            query = "SELECT * FROM wlseedrecords WHERE groupid in (SELECT seedGroupID FROM wlseedgroup WHERE groupName in (" & AddSeedGroupParameters(adp.SelectCommand, seedGroups) & "))"
                            adp.SelectCommand.CommandText = query
                            adp.Fill(dt)
                            ' With no rows the method returns before the loop, and the job's seed
                            ' list is left untouched.
                            If dt.Rows.Count = 0 Then Exit Sub
                        End Using
                        ' rec is a single structure reused for every row. This works only because
                        ' all ten fields are reassigned before each use.
                        For Each dr As DataRow In dt.Rows
                            rec.ADD = Trim(FVS(dr, "address1"))
                            rec.add2 = Trim(FVS(dr, "address2"))
                            rec.city = Trim(FVS(dr, "city"))
                            rec.PROV_STATE = Trim(FVS(dr, "province"))
                            rec.PC_ZIP = Trim(FVS(dr, "postalZip"))
                            rec.FNAM = Trim(FVS(dr, "firstName"))
                            rec.LNAM = Trim(FVS(dr, "lastName"))
                            rec.NAME1 = Trim(FVS(dr, "name1"))
                            rec.name2 = Trim(FVS(dr, "name2"))
                            rec.name3 = Trim(FVS(dr, "name3"))


                            errorInfo = "" ' check has no value its only out of balance, no need to alert at import.
                            If errorInfo <> "" Then
                                If YesNoToAll = True Then
                                    If st = "NO" Then
                                        Continue For
                                    End If
                                End If

                                If YesNoToAll = False OrElse st <> "YES" Then

                                    Dim msg As String = Lt("There was a problem loading one of the seed records.") & Environment.NewLine & Lt("The field(s) ") & Environment.NewLine & errorInfo & Environment.NewLine & "contains data that is longer than the maxium length for the field(s). " & Environment.NewLine & Lt("Press YES to truncate the field(s) to the length of the column(s) in the database ") & Environment.NewLine & Lt("Press NO to Skip this record entirely")

                                    Dim msgForReturn As String
                                    Using f As New FormYesNoApplyToAll
                                        msgForReturn = f.GetResult(parent, msg, String.Empty, "")
                                    End Using

                                    If Left(msgForReturn, 3) = "YES" Then
                                        indexOf = InStr(1, msgForReturn, "+")
                                        If indexOf Then
                                            If Mid(msgForReturn, indexOf + 1, 10) = "APPLYTOALL" Then
                                                YesNoToAll = True
                                                st = "YES"
                                            End If
                                        End If
                                    ElseIf Left(msgForReturn, 2) = "NO" Then
                                        indexOf = InStr(1, msgForReturn, "+")
                                        If indexOf Then
                                            If Mid(msgForReturn, indexOf + 1, 10) = "APPLYTOALL" Then
                                                YesNoToAll = True
                                                st = "NO"
                                            End If
                                        End If
                                        Continue For
                                    End If
                                End If
                            End If

                            ' The field order here is first name, last name, name1 to name3, the
                            ' two address lines, city, province and postal code. This differs from
                            ' the order the columns are read, and whoever splits this string
                            ' relies on it.
                            typeAutomate.JobFlow(index).seedRecords.Add(rec.FNAM & "|" & rec.LNAM & "|" & rec.NAME1 & "|" & rec.name2 & "|" & rec.name3 & "|" & rec.ADD & "|" & rec.add2 & "|" & rec.city & "|" & rec.PROV_STATE & "|" & rec.PC_ZIP)

                        Next
                    End Using

                End If


            End Using

        Catch ex As Exception
            ' Only the message is logged, with level 2 and both flags False.
            LogIt(ex.Message, 2, False, False)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike GetSeedRecords, there is no Try here, so database or query errors reach the caller.
    ''' An empty result simply adds nothing.
    ''' </summary>
    Public Sub AddAllSeedRecords(ByRef parent As Form, ByRef seedGroups As String)
        Dim IndexOf As Integer

        Dim strMsg As String
        ' One instance is reused for every row. Each iteration overwrites all ten fields before
        ' the size check and the add.
        Dim AddRecord As New modUtility.AddRecordsFields
        ' YesNoToAll and st carry an "apply to all" choice across rows. Once YesNoToAll is True,
        ' st holds "YES" (add without asking) or "NO" (skip without asking).
        Dim YesNoToAll As Boolean
        Dim result As String
        Dim st As String = ""

        Using db As New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")


            'Check the table exist.
            If db.DoesTableExist("wlseedrecords") = False Or db.DoesTableExist("wlseedgroup") = False Then
                Exit Sub
            End If

            Using dt As New DataTable
                Using adp As New OleDb.OleDbDataAdapter("", db.connection)
                    Dim sql As String = "SELECT * FROM wlseedrecords WHERE groupID IN (SELECT seedGroupId FROM wlseedgroup WHERE GroupName in (" & AddSeedGroupParameters(adp.SelectCommand, seedGroups) & "))"
                    adp.SelectCommand.CommandText = sql
                    adp.Fill(dt)
                End Using

                ' Rows come from the same group filter as GetSeedRecords, so both methods see the
                ' same records for a given seedGroups.
                For Each dr As DataRow In dt.Rows

                    AddRecord.ADD = modSTDRecordSetUtils.FVS(dr, "address1").Trim
                    AddRecord.add2 = modSTDRecordSetUtils.FVS(dr, "address2").Trim
                    AddRecord.city = modSTDRecordSetUtils.FVS(dr, "city").Trim
                    AddRecord.PROV_STATE = modSTDRecordSetUtils.FVS(dr, "province").Trim
                    AddRecord.PC_ZIP = modSTDRecordSetUtils.FVS(dr, "postalZip").Trim
                    AddRecord.FNAM = modSTDRecordSetUtils.FVS(dr, "firstName").Trim
                    AddRecord.LNAM = modSTDRecordSetUtils.FVS(dr, "lastName").Trim
                    AddRecord.NAME1 = modSTDRecordSetUtils.FVS(dr, "name1").Trim
                    AddRecord.name2 = modSTDRecordSetUtils.FVS(dr, "name2").Trim
                    AddRecord.name3 = modSTDRecordSetUtils.FVS(dr, "name3").Trim

                    ' A non-empty result names the fields that are longer than their columns. An
                    ' empty result means the record is added with no prompt.
                    strMsg = modUtilityDB.CheckNewRecordSizes(AddRecord)

                    Dim ContinueLoop As Boolean = False

                    If strMsg <> "" Then

                        ' When the user chose NO for all, oversized records are skipped silently.
                        ' When they chose YES for all, ContinueLoop stays False and the record is
                        ' added.
                        If YesNoToAll = True Then
                            If st.Equals("NO") Then
                                ContinueLoop = True
                            End If
                        End If

                        If YesNoToAll = False Then
                            Dim msg As String = Lt("There was a problem loading one of the seed records.") & Environment.NewLine & Lt("The field(s) ") & Environment.NewLine & strMsg & Environment.NewLine & "contains data that is longer than the maxium length for the field(s). " & Environment.NewLine & Lt("Press YES to truncate the field(s) to the length of the column(s) in the database ") & Environment.NewLine & Lt("Press NO to Skip this record entirely")

                            Using f As New FormYesNoApplyToAll
                                result = f.GetResult(parent, msg, String.Empty, "")
                            End Using
                            ' The form's reply starts with YES or NO, optionally followed by
                            ' "+APPLYTOALL". A reply starting with neither leaves ContinueLoop
                            ' False, so the record is still added.
                            If Left(result, 3) = "YES" Then
                                IndexOf = InStr(1, result, "+")
                                ' InStr returns 0 when there is no "+", and with Option Strict Off
                                ' that integer is tested as a Boolean. For example,
                                ' "YES+APPLYTOALL" has "+" at 4, so the Mid call reads 10
                                ' characters from position 5.
                                If IndexOf Then
                                    If Mid(result, IndexOf + 1, 10) = "APPLYTOALL" Then
                                        YesNoToAll = True
                                        st = "YES"
                                    End If
                                End If

                            ElseIf Left(result, 2) = "NO" Then
                                IndexOf = InStr(1, result, "+")
                                If IndexOf Then
                                    If Mid(result, IndexOf + 1, 10) = "APPLYTOALL" Then
                                        YesNoToAll = True
                                        st = "NO"
                                    End If
                                End If
                                ' A NO reply skips only this record unless APPLYTOALL was also
                                ' returned.
                                ContinueLoop = True
                            End If
                        End If

                    End If

                    ' Records are added one at a time, so records added before a later exception
                    ' stay added.
                    If ContinueLoop = False Then
                        modUtilityDB.AddSingleRecord(AddRecord)
                    End If

                Next

            End Using
        End Using
    End Sub

    ' seedGroups is a list of group names written as [name1][name2]...
    Private Function AddSeedGroupParameters(ByVal cmd As OleDb.OleDbCommand, ByVal seedGroups As String) As String
        ' Returns a comma-separated run of "?" placeholders and adds one parameter per group name
        ' to cmd, in the same order.
        Dim placeholders As New List(Of String)
        ' "[A][B]" splits into "[A" and "B]", and stripping brackets gives A and B. For a single
        ' name, or for Nothing (treated as ""), Split returns one element, so at least one
        ' placeholder always fills the IN list.
        For Each groupName As String In Split(If(seedGroups, ""), "][")
            ' Every bracket is removed, so a group name containing [ or ] cannot be matched. OleDb
            ' ignores the "?" name and binds by position.
            cmd.Parameters.AddWithValue("?", Replace(Replace(groupName, "[", ""), "]", ""))
            placeholders.Add("?")
        Next
        ' For "[A][B]" this returns "?, ?", matching the two parameters added above.
        Return String.Join(", ", placeholders)
    End Function
End Module
