''' <summary>
''' Checks a piece's thickness, weight, length and width against size rules stored in a bundled
''' Access database, with one function per measure. Each function extracts the SizeSpecs resource to
''' a file and opens it read-only. It then looks for a CDNSizeSpecs row with the matching sort type
''' code and mail size whose min–max range contains the value. An empty result means a row matched.
''' Otherwise the text says the value is invalid and, when a row for the exact mail size exists,
''' gives that row's range. Errors go to GenericException, and the text built so far is still
''' returned.
''' </summary>
Module modMailSpecifications
    Public Function IsValidThickness(ByRef thickness As Double, ByRef sortType As Short, ByRef mailSize As String) As String
        ' Preset empty. The function returns "" when a matching row is found, and also when an
        ' exception occurs before any message is set.
        IsValidThickness = ""
        ' Rows whose mail size is 'ALL' apply to every size. Doubling single quotes keeps the mail
        ' size inside its SQL literal, and DecToSql supplies the number as query text. Both bounds
        ' are inclusive, so a thickness equal to thicknessmin or thicknessmax matches.
        Dim ssql As String = _
            "SELECT sorttype FROM CDNSizeSpecs WHERE sorttypecode='" & sortType & "' and (mailsize='" & Replace(mailSize, "'", "''") & "' or mailsize='ALL') and " & modStandardUtils.DecToSql(thickness) & " >= thicknessmin And " & modStandardUtils.DecToSql(thickness) & " <= thicknessmax "
        Try
            Dim sdb As String = modResources.GetResourceFile(My.Resources.SizeSpecs, "mdb")

            Using db As New DBOLE(sdb, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Dim dt As DataTable = db.GetDataTable(ssql)
                ' No row means no range admits the value. The second query fetches bounds for the
                ' exact mail size only, so a size covered solely by an 'ALL' row gets the invalid
                ' line with no range.
                If dt.Rows.Count = 0 Then
                    IsValidThickness = Lt("The thickness is not valid.") & Environment.NewLine
                    ssql = _
                        "SELECT thicknessmin, thicknessmax FROM CDNSizeSpecs WHERE sorttypecode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "'"
                    Dim dt2 As DataTable = db.GetDataTable(ssql)
                    If dt2.Rows.Count > 0 Then
                        ' Only the first returned row's bounds are shown. Unlike the other checks,
                        ' this message also ends with the thickness entered.
                        IsValidThickness = IsValidThickness & Lt("The thickness must be in the range of") & " " & dt2.Rows(0)("thicknessmin").ToString & " - " & dt2.Rows(0)("thicknessmax").ToString & " mm" & Environment.NewLine & Lt("Thickness entered") & " = " & thickness
                    End If
                End If
            End Using
        Catch ex As Exception
            ' The error is reported through GenericException with its own code. The function then
            ' returns normally with whatever message text had been set.
            GenericException(ex, Le("IADD:2334"))
        Finally
        End Try
    End Function

    Public Function IsValidWeight(ByRef weight As Double, ByRef sortType As Short, ByRef mailSize As String) As String
        IsValidWeight = ""
        ' Uses the same inclusive range test as thickness, on weightmin and weightmax, and counts
        ' 'ALL' rows too.
        Dim ssql As String = "SELECT SortType FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and (mailsize='" & Replace(mailSize, "'", "''") & "' or mailsize='ALL') and " & modStandardUtils.DecToSql(weight) & " >= weightmin And " & modStandardUtils.DecToSql(weight) & " <= weightmax "
        Try
            Dim sdb As String = modResources.GetResourceFile(My.Resources.SizeSpecs, "mdb")

            Using db As New DBOLE(sdb, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Dim dt As DataTable = db.GetDataTable(ssql)
                If dt.Rows.Count = 0 Then
                    IsValidWeight = Lt("The weight is not valid.") & Environment.NewLine
                    ssql = "SELECT WeightMin, WeightMax FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "'"
                    Dim dt2 As DataTable = db.GetDataTable(ssql)
                    ' The range shown comes from the exact mail size row and is given in grams.
                    If dt2.Rows.Count > 0 Then
                        IsValidWeight = IsValidWeight & Lt("The weight must be in the range of") & " " & dt2.Rows(0)("weightmin").ToString & " - " & dt2.Rows(0)("weightmax").ToString & " g"
                    End If
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2333"))
        Finally
        End Try
    End Function

    Public Function IsValidLength(ByRef Length As Double, ByRef sortType As Short, ByRef mailSize As String) As String
        IsValidLength = ""
        ' Unlike the other checks, length matches only rows for the exact mail size and ignores
        ' 'ALL' rows. A size with no row of its own therefore always fails the length check.
        Dim ssql As String = "SELECT SortType FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "' and " & modStandardUtils.DecToSql(Length) & " >= LengthMin And " & modStandardUtils.DecToSql(Length) & " <= LengthMax "
        Try
            Dim sdb As String = modResources.GetResourceFile(My.Resources.SizeSpecs, "mdb")

            Using db As New DBOLE(sdb, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")
                Dim dt As DataTable = db.GetDataTable(ssql)
                If dt.Rows.Count = 0 Then
                    IsValidLength = Lt("The length is not valid.") & Environment.NewLine
                    ssql = "SELECT LengthMin, LengthMax FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "'"
                    Dim dt2 As DataTable = db.GetDataTable(ssql)
                    If dt2.Rows.Count > 0 Then
                        IsValidLength = IsValidLength & Lt("The length must be in the range of") & " " & dt2.Rows(0)("LengthMin").ToString & " - " & dt2.Rows(0)("LengthMax").ToString & " mm"
                    End If
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2332"))
        Finally
        End Try
    End Function

    Public Function IsValidWidth(ByRef width As Double, ByRef sortType As Short, ByRef mailSize As String) As String
        IsValidWidth = ""
        ' Width uses the same inclusive test as thickness and weight, including 'ALL' rows.
        Dim ssql As String = "SELECT SortType FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and (mailsize='" & Replace(mailSize, "'", "''") & "' or mailsize='ALL') and " & modStandardUtils.DecToSql(width) & " >= widthmin And " & modStandardUtils.DecToSql(width) & " <= widthmax "
        Try
            Dim sdb As String = modResources.GetResourceFile(My.Resources.SizeSpecs, "mdb")

            Using db As New DBOLE(sdb, DBOLE.DatabaseTypeEnum.Access2000, DBOLE.OpenModeEnum.READ, False, "")

                Dim dt As DataTable = db.GetDataTable(ssql)
                If dt.Rows.Count = 0 Then
                    IsValidWidth = Lt("The height is not valid.") & Environment.NewLine
                    ssql = "SELECT widthMin, widthMax FROM CDNSizeSpecs WHERE SortTypeCode='" & sortType & "' and mailsize='" & Replace(mailSize, "'", "''") & "'"
                    Dim dt2 As DataTable = db.GetDataTable(ssql)
                    If dt2.Rows.Count > 0 Then
                        IsValidWidth = IsValidWidth & Lt("The height must be in the range of") & " " & dt2.Rows(0)("widthmin").ToString & " - " & dt2.Rows(0)("widthmax").ToString & " mm"
                    End If
                End If
            End Using
        Catch ex As Exception
            GenericException(ex, Le("IADD:2331"))
        Finally
        End Try
    End Function

End Module
