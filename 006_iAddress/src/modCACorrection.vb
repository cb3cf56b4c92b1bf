' modCACorrection: the Canadian address correction. This piece holds the job's address accuracy
' (GetPercentValid), which the presort, the statement of mailing and the automation check against
' Canada Post's 95% standard, and the undo of a correction (DoUncorrect), which puts the input back
' from the ORIG columns that the import keeps.
Partial Module modCACorrection

    ''' <summary>
    ''' The share of the job's Canadian records that are valid or were corrected (VALID 'V' or 'C'
    ''' out of 'V', 'C' and 'U'), in percent with two decimals. Foreign ('G') records do not count;
    ''' a record not yet corrected carries the import's 'U' and counts as not valid. -1 when the job
    ''' holds no such record.
    ''' </summary>
    Public Function GetPercentValid() As Double
        Return PercentValid(ImpFile.DbTemp.GetDataTable(COUNT_GOOD_SQL), ImpFile.DbTemp.GetDataTable(COUNT_CORRECTED_SQL))
    End Function

    Public Function GetPercentValid(ByRef db As DBOLE) As Double
        Return PercentValid(db.GetDataTable(COUNT_GOOD_SQL), db.GetDataTable(COUNT_CORRECTED_SQL))
    End Function

    Private Const COUNT_GOOD_SQL As String = "SELECT COUNT(*) AS cc FROM addlist WHERE VALID IN ('V','C')"
    Private Const COUNT_CORRECTED_SQL As String = "SELECT COUNT(*) AS cc FROM addlist WHERE VALID IN ('V','C','U')"

    Private Function PercentValid(ByVal good As DataTable, ByVal corrected As DataTable) As Double
        Dim total As Double = If(corrected Is Nothing OrElse corrected.Rows.Count = 0, 0, GetAnyNumber(corrected.Rows(0)(0)))
        If total <= 0 Then Return -1
        Return Math.Round(100.0 * GetAnyNumber(good.Rows(0)(0)) / total, 2)
    End Function

    ''' <summary>
    ''' Undoes the correction of the open job: the address columns get their input back from the ORIG
    ''' columns (ADD, ADD2, CITY, PROV or STATE, PC or ZIP, COUNTRY) and the correction's results
    ''' (iAddStatus, Correct, Correct_Text) are cleared, VALID set back to the import's 'U'. confirm asks the user first; report
    ''' tells the user when it is done; resetState puts the job back in the state before correction.
    ''' </summary>
    Public Sub DoUncorrect(ByVal confirm As Boolean, ByVal report As Boolean, ByVal resetState As Boolean)
        If confirm AndAlso MsgBox(Lt("Undo the correction of this job?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "iAddress™") <> MsgBoxResult.Yes Then Return
        Dim wasOpenADO As Boolean = False
        Try
            wasOpenADO = ImpFile.CloseADO
            Using db As New DBOLE(ImpFile.WorkName, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READWRITE)
                DoUncorrect(db, report, resetState)
            End Using
        Catch ex As Exception
            GenericException(ex, Lt("Failed to undo the correction."))
        Finally
            If wasOpenADO Then ImpFile.OpenADO()
        End Try
    End Sub

    ''' <summary>The undo on a work file that the caller has open (the US correction's failure path).</summary>
    Public Sub DoUncorrect(ByRef db As DBOLE, ByVal report As Boolean, ByVal resetState As Boolean)
        Dim assignments As New List(Of String)
        For Each col As String In {"ADD", "ADD2", "CITY", "PROV", "STATE", "PC", "ZIP"}
            If db.DoesFieldExist("addlist", col) AndAlso db.DoesFieldExist("addlist", "ORIG" & col) Then
                assignments.Add("[" & col & "] = [ORIG" & col & "]")
            End If
        Next
        If db.DoesFieldExist("addlist", "COUNTRY") AndAlso db.DoesFieldExist("addlist", "ORIGCNTRY") Then assignments.Add("[COUNTRY] = [ORIGCNTRY]")
        ' VALID goes back to the import's default 'U' (modImportFile); the other results are cleared.
        If db.DoesFieldExist("addlist", "VALID") Then assignments.Add("[VALID] = 'U'")
        For Each col As String In {"iAddStatus", "Correct", "Correct_Text"}
            If db.DoesFieldExist("addlist", col) Then assignments.Add("[" & col & "] = Null")
        Next
        If assignments.Count = 0 Then Return
        db.Execute("UPDATE addlist SET " & String.Join(", ", assignments))
        ImpFile.hasCorrection = False
        If resetState Then Setup_Before_Validation()
        If report Then MsgBox(Lt("The correction was undone."), MsgBoxStyle.Information, "iAddress™")
    End Sub

End Module
