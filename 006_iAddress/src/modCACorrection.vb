' modCACorrection: the Canadian address correction module that the files use as modCACorrection and
' that no file of the first commit holds. This piece holds the job's address accuracy
' (GetPercentValid), which the presort, the statement of mailing and the automation check against
' Canada Post's 95% standard.
Partial Module modCACorrection

    ''' <summary>
    ''' The share of the job's corrected Canadian records that are valid or were corrected
    ''' (VALID 'V' or 'C' out of 'V', 'C' and 'U'), in percent with two decimals. Foreign ('G') and
    ''' not yet corrected records do not count. -1 when no record has been corrected.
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

End Module
