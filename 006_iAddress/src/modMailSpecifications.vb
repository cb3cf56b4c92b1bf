' Checks a mail piece's thickness, weight, length and width against the minimum and maximum ranges
' in the CDNSizeSpecs table of an Access database built from the SizeSpecs resource. Each check
' uses its own read-only connection and runs the same two steps. The first is a range query that
' returns rows only when the value fits. When that query returns nothing, a second query fetches
' the allowed range to build the message. An empty string means the value passed, and a non-empty
' string is the error text for the user, so callers test for "" rather than for a Boolean.
Option Explicit On
Option Strict On

Module modMailSpecifications
    ''' <summary>
    ''' Both bounds are inclusive, and rows whose mailsize is 'ALL' match any size. Example: with a
    ''' row of thicknessmin 1 and thicknessmax 10, a thickness of 12 finds no row. The result is
    ''' then the "not valid" line, then "The thickness must be in the range of 1 - 10 mm", then
    ''' "Thickness entered = 12".
    ''' </summary>
    Public Function IsValidThickness(ByRef thickness As Double, ByRef sortType As Short, ByRef mailSize As String) As String
        ' Apostrophes in mailSize are doubled so the value stays inside its quoted SQL literal.
        ' The number goes through DecToSql before it is placed in the SQL text.
        Dim strSql As String = "SELECT sorttype FROM CDNSizeSpecs WHERE sorttypecode='" & sortType & "' and (mailsize='" & Replace(mailSize, "'", "''") & "' or mailsize='ALL') and " & DecToSql(thickness) & " >= thicknessmin And " & DecToSql(thickness) & " <= thicknessmax "
        Dim result As String = ""

        Try

            Using db As New DBOLE(GetResourceFile(My.Resources.SizeSpecs, "mdb"), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                Dim numOfRecs As Integer
                Dim ado As System.Data.DataTable

                numOfRecs = db.GetDataTable(strSql).Rows.Count
                If numOfRecs = 0 Then
                    result = Lt("The thickness is not valid.") & Environment.NewLine
                    ' This lookup matches the exact mail size only. When the range lives in an
                    ' 'ALL' row, nothing is found and the message stops after its first line.
                    strSql = "SELECT thicknessmin, thicknessmax FROM CDNSizeSpecs WHERE sorttypecode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "'"
                    ado = db.GetDataTable(strSql)
                    If ado.Rows.Count > 0 Then
                        ' Only the first returned row is reported if several rows share the sort
                        ' type and mail size.
                        result &= Lt("The thickness must be in the range of") & " " & ado.Rows(0)("thicknessmin").ToString() & " - " & ado.Rows(0)("thicknessmax").ToString() & " mm" & Environment.NewLine
                        result &= Lt("Thickness entered") & " = " & CStr(thickness)
                    End If

                End If
            End Using
        Catch ex As Exception
            ' A database error is handed to GenericException, and whatever text was built so far
            ' is returned. If GenericException returns, an empty result can therefore also follow
            ' a failure.
            GenericException(ex, Le("IADD:2334"))
        End Try
        Return result
    End Function

    Public Function IsValidWeight(ByRef weight As Double, ByRef sortType As Short, ByRef mailSize As String) As String
        Dim strSql As String = "SELECT SortType FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and (mailsize='" & Replace(mailSize, "'", "''") & "' or mailsize='ALL') and " & DecToSql(weight) & " >= weightmin And " & DecToSql(weight) & " <= weightmax "
        Dim result As String = ""

        Try

            Using db As New DBOLE(GetResourceFile(My.Resources.SizeSpecs, "mdb"), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                Dim numOfRecs As Integer
                Dim ado As System.Data.DataTable

                numOfRecs = db.GetDataTable(strSql).Rows.Count
                If numOfRecs = 0 Then
                    result = Lt("The weight is not valid.") & Environment.NewLine
                    strSql = "SELECT WeightMin, WeightMax FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "'"
                    ado = db.GetDataTable(strSql)
                    If ado.Rows.Count > 0 Then
                        ' Only the allowed range is appended; unlike the thickness check, the
                        ' entered value is not echoed back.
                        result &= Lt("The weight must be in the range of") & " " & ado.Rows(0)("weightmin").ToString() & " - " & ado.Rows(0)("weightmax").ToString() & " g"
                    End If
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2333"))
        End Try
        Return result
    End Function

    Public Function IsValidLength(ByRef Length As Double, ByRef sortType As Short, ByRef mailSize As String) As String
        Dim result As String = ""
        ' Unlike the other three checks, this query has no mailsize='ALL' alternative. A length
        ' passes only when a row exists for this exact mail size.
        Dim strSql As String = "SELECT SortType FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "' and " & DecToSql(Length) & " >= LengthMin And " & DecToSql(Length) & " <= LengthMax "

        Try
            Using db As New DBOLE(GetResourceFile(My.Resources.SizeSpecs, "mdb"), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                Dim numOfRecs As Integer
                Dim ado As System.Data.DataTable

                numOfRecs = db.GetDataTable(strSql).Rows.Count
                If numOfRecs = 0 Then
                    result = Lt("The length is not valid.") & Environment.NewLine
                    strSql = "SELECT LengthMin, LengthMax FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "'"
                    ado = db.GetDataTable(strSql)
                    If ado.Rows.Count > 0 Then
                        result &= Lt("The length must be in the range of") & " " & ado.Rows(0)("LengthMin").ToString & " - " & ado.Rows(0)("LengthMax").ToString & " mm"
                    End If
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2332"))
        End Try
        Return result
    End Function
    Public Function IsValidWidth(ByRef width As Double, ByRef sortType As Short, ByRef mailSize As String) As String
        Dim strSql As String = "SELECT SortType FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and (mailsize='" & Replace(mailSize, "'", "''") & "' or mailsize='ALL') and " & DecToSql(width) & " >= widthmin And " & DecToSql(width) & " <= widthmax "
        Dim result As String = ""
        Try

            Using db As New DBOLE(GetResourceFile(My.Resources.SizeSpecs, "mdb"), DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ)
                Dim numOfRecs As Integer
                Dim ado As System.Data.DataTable

                numOfRecs = db.GetDataTable(strSql).Rows.Count
                If numOfRecs = 0 Then
                    result = Lt("The height is not valid.") & Environment.NewLine
                    strSql = "SELECT widthMin, widthMax FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "'"
                    ado = db.GetDataTable(strSql)
                    If ado.Rows.Count > 0 Then
                        result &= Lt("The height must be in the range of") & " " & ado.Rows(0)("widthmin").ToString & " - " & ado.Rows(0)("widthmax").ToString & " mm"
                    End If
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2331"))
        End Try
        Return result
    End Function
End Module
