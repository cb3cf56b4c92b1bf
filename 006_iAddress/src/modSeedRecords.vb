' Loads seed records from the wlseedrecords table of the Access settings database, keeping only
' rows whose group ID belongs to a named group in wlseedgroup. SeedGroupsInList turns the
' bracketed group string into the quoted IN list that both public routines splice into their SQL.
' GetSeedRecords appends each row as a pipe-delimited string to the seedRecords collection of the
' indexed JobFlow entry and logs any exception. AddAllSeedRecords checks field lengths and asks
' the user to keep or skip oversized rows, then passes kept rows to AddSingleRecord. Option
' Compare Text makes the = and InStr checks on the dialog result case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports iAddress.modAutomationDisplay
Imports iAddress.modInternationalization
Imports iAddress.modSettings
Imports iAddress.modSTDRecordSetUtils
Imports iAddress.modUtility
Imports iAddress.modUtilityDB
Imports iAddress.typeAutomate
Module modSeedRecords
    Public Sub GetSeedRecords(ByRef parent As System.Windows.Forms.Form, ByRef seedGroups As String, index As Short)

        Dim strResult As String
        Dim Rec As AddRecordsFields
        Dim intpos As Integer
        Dim ApplyToAll As Boolean
        Dim YesNo As String = ""

        Try
            ' The settings database is opened in READ mode, and the Using block disposes it on
            ' every exit path, including the early Exit Sub lines below.
            Using iAddressDB As DBOLE = New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                ' If either table is missing, the routine returns without adding anything and
                ' without logging.
                If iAddressDB.DoesTableExist("wlseedrecords") = False Then Exit Sub
                If iAddressDB.DoesTableExist("wlseedgroup") = False Then Exit Sub
                Using table = New Data.DataTable

                    ' With seedGroups "[East][West]", the inner subquery becomes WHERE groupName
                    ' in ('East', 'West').
                    Using adapter As New OleDb.OleDbDataAdapter("SELECT * FROM wlseedrecords WHERE groupid in (SELECT seedGroupID FROM wlseedgroup WHERE groupName in (" + SeedGroupsInList(seedGroups) + "))", iAddressDB.connection)
                        adapter.Fill(table)
                        ' Exit Sub inside the nested Using blocks still disposes the adapter,
                        ' table and database before returning.
                        If table.Rows.Count = 0 Then Exit Sub
                    End Using

                    For Each myRow As DataRow In table.Rows
                        ' Each column is trimmed before storage, so trailing padding never reaches
                        ' the joined string.
                        Rec.ADD = Trim(FVS(myRow, "address1"))
                        Rec.add2 = Trim(FVS(myRow, "address2"))
                        Rec.city = Trim(FVS(myRow, "city"))
                        Rec.PROV_STATE = Trim(FVS(myRow, "province"))
                        Rec.PC_ZIP = Trim(FVS(myRow, "postalZip"))
                        Rec.FNAM = Trim(FVS(myRow, "firstName"))
                        Rec.LNAM = Trim(FVS(myRow, "lastName"))
                        Rec.NAME1 = Trim(FVS(myRow, "name1"))
                        Rec.name2 = Trim(FVS(myRow, "name2"))
                        Rec.name3 = Trim(FVS(myRow, "name3"))

                        strResult = ""
                        If strResult <> "" Then
                            If ApplyToAll Then
                                If YesNo = "NO" Then Continue For
                            End If
                            If ApplyToAll Then
                                If YesNo = "YES" Then GoTo Dompost
                            End If
                            Dim strMessage As String = Lt("There was a problem loading one of the seed records.") & Environment.NewLine & Lt("The field(s) ") & Environment.NewLine & strResult & Environment.NewLine & "contains data that is longer than the maxium length for the field(s). " & Environment.NewLine & Lt("Press YES to truncate the field(s) to the length of the column(s) in the database ") & Environment.NewLine & Lt("Press NO to Skip this record entirely")
                            Dim strResult2 As String
                            Using abcd As New FormYesNoApplyToAll
                                strResult2 = abcd.GetResult(parent, strMessage, String.Empty, "")
                            End Using
                            Dim a As String

                            If Left(strResult2, 3) = "YES" Then
                                intpos = InStr(1, strResult2, "+")
                                If intpos Then
                                    a = Mid(strResult2, intpos + 1, 10)
                                    If a = "APPLYTOALL" Then
                                        ApplyToAll = True
                                        YesNo = "YES"
                                    End If
                                End If

                            ElseIf Left(strResult2, 2) = "NO" Then
                                intpos = InStr(1, strResult2, "+")
                                If intpos Then
                                    a = Mid(strResult2, intpos + 1, 10)
                                    If a = "APPLYTOALL" Then
                                        ApplyToAll = True
                                        YesNo = "NO"
                                    End If
                                End If
                                Continue For

                            End If
                        End If
Dompost:
                        ' The ten fields are joined in a fixed order: first name, last name,
                        ' name1, name2, name3, address1, address2, city, province, postal code.
                        ' Any reader of seedRecords must split on "|" in this same order.
                        Call typeAutomate.JobFlow(index).seedRecords.Add(Rec.FNAM + "|" + Rec.LNAM + "|" + Rec.NAME1 + "|" + Rec.name2 + "|" + Rec.name3 + "|" + Rec.ADD + "|" + Rec.add2 + "|" + Rec.city + "|" + Rec.PROV_STATE + "|" + Rec.PC_ZIP)

                    Next
                End Using
            End Using
        Catch ex As Exception
            ' Any failure is written to the log at level 2 and is not rethrown, so the caller
            ' cannot tell a failed load from an empty group.
            modAutomationDisplay.LogIt(ex.Message, 2, False)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike GetSeedRecords, this routine has no Try block, so database or dialog exceptions
    ''' propagate to the caller.
    ''' </summary>
    Public Sub AddAllSeedRecords(ByRef parent As System.Windows.Forms.Form, ByRef seedGroups As String)

        Dim strResult As String
        Dim Rec As New AddRecordsFields
        Dim intpos As Integer
        Dim ApplyToAll As Boolean
        Dim YesNo As String = ""
        Dim strSQL As String
        Dim skip As Boolean

        Using iAddressDB As DBOLE = New DBOLE(GetSettingsFile, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
            ' Or evaluates both DoesTableExist calls even when the first already returns False.
            If iAddressDB.DoesTableExist("wlseedrecords") = False Or iAddressDB.DoesTableExist("wlseedgroup") = False Then Exit Sub

            strSQL = "SELECT * FROM wlseedrecords WHERE groupID IN (SELECT seedGroupId FROM wlseedgroup WHERE GroupName in (" + SeedGroupsInList(seedGroups) + "))"

            Using table = iAddressDB.GetDataTable(strSQL)

                For Each myRow As DataRow In table.Rows
                    Rec.ADD = FVS(myRow, "address1").Trim
                    Rec.add2 = FVS(myRow, "address2").Trim
                    Rec.city = FVS(myRow, "city").Trim
                    Rec.PROV_STATE = FVS(myRow, "province").Trim
                    Rec.PC_ZIP = FVS(myRow, "postalZip").Trim
                    Rec.FNAM = FVS(myRow, "firstName").Trim
                    Rec.LNAM = FVS(myRow, "lastName").Trim
                    Rec.NAME1 = FVS(myRow, "name1").Trim
                    Rec.name2 = FVS(myRow, "name2").Trim
                    Rec.name3 = FVS(myRow, "name3").Trim
                    ' A non-empty result names the fields that exceed their column lengths. That
                    ' text is shown in the prompt.
                    strResult = CheckNewRecordSizes(Rec)
                    ' skip is reset for every row, so a NO answer for one record does not carry
                    ' over to the next unless the user chose apply-to-all.
                    skip = False
                    If strResult <> "" Then
                        ' After apply-to-all is chosen, no further dialogs appear. A stored NO
                        ' skips every later oversized row, and a stored YES leaves skip False so
                        ' the row is added.
                        If ApplyToAll Then
                            If YesNo.Equals("NO") Then
                                skip = True
                            End If
                        Else
                            Dim strMessage As String = Lt("There was a problem loading one of the seed records.") & Environment.NewLine & Lt("The field(s) ") & Environment.NewLine & strResult & Environment.NewLine & "contains data that is longer than the maxium length for the field(s). " & Environment.NewLine & Lt("Press YES to truncate the field(s) to the length of the column(s) in the database ") & Environment.NewLine & Lt("Press NO to Skip this record entirely")
                            Dim strResult2 As String
                            Using abcd As New FormYesNoApplyToAll
                                strResult2 = abcd.GetResult(parent, strMessage, String.Empty, "")
                            End Using
                            Dim a As String

                            ' The dialog result is parsed as prefix plus optional suffix. For
                            ' "YES+APPLYTOALL", InStr finds "+" at position 4 and Mid(…, 5, 10)
                            ' yields "APPLYTOALL". For "NO+APPLYTOALL", "+" is at 3 and Mid starts
                            ' at 4.
                            If Left(strResult2, 3) = "YES" Then
                                intpos = InStr(1, strResult2, "+")
                                If intpos Then
                                    a = Mid(strResult2, intpos + 1, 10)
                                    If a = "APPLYTOALL" Then
                                        ApplyToAll = True
                                        YesNo = "YES"
                                    End If
                                End If

                            ElseIf Left(strResult2, 2) = "NO" Then
                                intpos = InStr(1, strResult2, "+")
                                If intpos Then
                                    a = Mid(strResult2, intpos + 1, 10)
                                    If a = "APPLYTOALL" Then
                                        ApplyToAll = True
                                        YesNo = "NO"
                                    End If
                                End If
                                ' A plain NO skips only this record. Any result starting with
                                ' neither YES nor NO leaves skip False, so the record is still
                                ' added.
                                skip = True
                            End If
                        End If
                    End If
                    If skip = False Then Call AddSingleRecord(Rec)
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Builds a SQL IN list from a bracket-delimited group string. For example, "[A][B's]" loses
    ''' its outer brackets to become "A][B's", splits on "][" into A and B's, and returns "'A',
    ''' 'B''s'".
    ''' </summary>
    Private Function SeedGroupsInList(seedGroups As String) As String
        ' A Nothing input becomes "", which yields a single empty part and the list "''".
        Dim names As String = If(seedGroups, "")
        If names.StartsWith("[") Then names = names.Substring(1)
        If names.EndsWith("]") Then names = names.Substring(0, names.Length - 1)
        Dim parts() As String = Split(names, "][")
        For n As Integer = 0 To parts.Length - 1
            ' Doubling each apostrophe keeps a group name such as O'Neil inside one SQL string
            ' literal instead of ending the literal early.
            parts(n) = "'" & Replace(parts(n), "'", "''") & "'"
        Next
        Return String.Join(", ", parts)
    End Function

End Module
